' Moves print-layout settings into the shared string work array Sv from one of two sources.
' SchermToSV reads the form's text boxes, checkboxes, color buttons and numeric controls and
' writes each value as text into a fixed Sv slot. LayoutToSV copies the 200-slot block of the
' active layout from the layout table LO into Sv. Each routine catches any exception, sets
' ErModule to its own name and calls ErPres. Because the exception ends the Try block, Sv keeps
' only the slots written before the failure.
Imports LogiSal.CustomControls
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_LayoutOptions
    Inherits Form

    ''' <summary>
    ''' Fills Sv slot by slot from the current state of the form controls. It reads only; no control
    ''' is changed. Each group of slots is preceded by a new Fase value, so Fase at the moment of an
    ''' exception marks the group that was being read.
    ''' </summary>
    Private Sub SchermToSV()

        Try
            ' 888 stays in effect only while ErBnaam is cleared; it is replaced by 10 before the
            ' first control is read.
            Fase = 888

            ErBnaam = ""
            'Lees de waarden van het scherm in en zet ze in het werk-array SV
            Fase = 10
            ' Slots 192 to 194 hold the layout's name, description and extra info. In LayoutToSV
            ' these same slots are filled from the first ten LO entries of the layout's block, not
            ' from the main range.
            Sv(192) = txt_Naam.Text
            Sv(193) = Txt_Omschrijving.Text
            Sv(194) = txt_ExtraInfo.Text
            Fase = 20
            'Algemene waarden
            Sv(180) = Convert.ToInt32(Me.chk_LogoAfdrukken.Checked).ToString
            ' For the logo values only a negative number is blanked, so zero is still stored
            ' formatted. For example, -1 gives "" and 0 gives the formatted zero.
            Sv(181) = (If(lgs_LogoTop.GetalAsInteger < 0, "", lgs_LogoTop.GetalAsFormatted)).ToString
            Sv(182) = (If(lgs_LogoLeft.GetalAsInteger < 0, "", lgs_LogoLeft.GetalAsFormatted)).ToString

            Sv(183) = Me.txt_LogoBestandsNaam.Text
            Sv(184) = (If(lgs_LogoBreed.GetalAsInteger < 0, "", lgs_LogoBreed.GetalAsFormatted)).ToString

            Fase = 30
            'Kader-gegevens (4-e blad, Marges en Kader)
            Sv(1) = Convert.ToInt32(Me.chk_KaderPrinten.Checked).ToString
            ' The frame margins use <= 0, so zero is blanked as well. A margin of 0 is stored as
            ' "", unlike the logo offsets above.
            Sv(5) = (If(lgs_KaderLeft.GetalAsInteger <= 0, "", lgs_KaderLeft.GetalAsFormatted)).ToString
            Sv(6) = (If(lgs_KaderRight.GetalAsInteger <= 0, "", lgs_KaderRight.GetalAsFormatted)).ToString
            Sv(7) = (If(lgs_KaderTop.GetalAsInteger <= 0, "", lgs_KaderTop.GetalAsFormatted)).ToString
            Sv(8) = (If(lgs_KaderBottom.GetalAsInteger <= 0, "", lgs_KaderBottom.GetalAsFormatted)).ToString
            ' Colors are stored as their OLE color integer in decimal text, taken from the
            ' button's BackColor, which serves as the color swatch.
            Sv(4) = Drawing.ColorTranslator.ToOle(Me.cmd_KaderLijnKleur.BackColor).ToString
            ' The checkbox state is not stored as "1" or "0" here. A checked box stores the
            ' literal marker and an unchecked box stores an empty string.
            Sv(9) = If(chk_GeenKoppen.Checked = True, "LOPAC", "")

            Fase = 40
            ' Checkbox states are stored as "1" or "0" because Convert.ToInt32 turns True into 1
            ' and False into 0. The same pattern recurs for every bold, italic and frame flag
            ' below.
            Sv(18) = Convert.ToInt32(Me.chk_LicentieHouderPrint.Checked).ToString
            Sv(19) = Convert.ToInt32(Me.chk_SelnoDorPrint.Checked).ToString
            Sv(10) = (If(lgs_PositieLicentieHouder.GetalAsInteger <= 0, "", lgs_PositieLicentieHouder.GetalAsFormatted)).ToString
            Sv(11) = Me.txt_LicFontName.Text
            Sv(12) = Me.txt_LicFontSize.Text
            Sv(15) = Convert.ToInt32(Me.chk_LicFontBold.Checked).ToString
            Sv(16) = Convert.ToInt32(Me.chk_LicFontItalic.Checked).ToString
            Sv(13) = Drawing.ColorTranslator.ToOle(Me.cmd_LicFontColor.BackColor).ToString
            ' The list index is stored one-based: the first entry gives "1", and with nothing
            ' selected SelectedIndex is -1, giving "0".
            Sv(23) = (Me.lst_Weergave.SelectedIndex + 1).ToString
            Sv(20) = (If(lgs_PositieSelnodor.GetalAsInteger <= 0, "", lgs_PositieSelnodor.GetalAsFormatted)).ToString

            Fase = 50
            'Netto-salarisstrook informatie - werkgever - werknemer
            'NSS Werkgever-gegevens (6-e blad werkgever)
            Sv(30) = lgs_WerkgeverPosLeft.GetalAsFormatted
            ' From here on positions and distances are written with GetalAsFormatted directly,
            ' with no blanking, so zero or negative values are stored as formatted numbers.
            Sv(31) = lgs_WerkgeverPosTop.GetalAsFormatted

            Sv(32) = lgs_WerkgeverRegelafstand.GetalAsFormatted

            Sv(33) = Me.txt_WerkgeverFontName.Text
            Sv(34) = Me.txt_WerkgeverFontSize.Text

            Sv(35) = Drawing.ColorTranslator.ToOle(Me.cmd_WerkgeverFontColor.BackColor).ToString
            Sv(36) = Convert.ToInt32(Me.chk_WerkgeverFontBold.Checked).ToString
            Sv(37) = Convert.ToInt32(Me.chk_WerkgeverFontItalic.Checked).ToString

            Fase = 60
            Sv(40) = Convert.ToInt32(Me.chk_WerkgeverKader.Checked).ToString
            ' This slot is always set to "1", whatever the state of any control; slot 61 for the
            ' employee block gets the same constant.
            Sv(41) = "1"
            Sv(42) = lgs_WerkgeverKaderPosLeft.GetalAsFormatted
            Sv(43) = lgs_WerkgeverKaderPosTop.GetalAsFormatted
            Sv(44) = lgs_WerkgeverKaderPosRight.GetalAsFormatted
            Sv(45) = lgs_WerkgeverKaderPosBottom.GetalAsFormatted

            Sv(46) = Drawing.ColorTranslator.ToOle(Me.cmd_WerkgeverKaderBackColor.BackColor).ToString
            Sv(47) = Drawing.ColorTranslator.ToOle(Me.cmd_WerkgeverKaderLineColor.BackColor).ToString

            'NSS- Werknemer-gegevens (7-e blad werknemer)
            Fase = 70
            Sv(50) = lgs_WerknemerPosLeft.GetalAsFormatted
            Sv(51) = lgs_WerknemerPosTop.GetalAsFormatted

            Sv(52) = lgs_WerknemerRegelAfstand.GetalAsFormatted

            Sv(53) = Me.txt_WerknemerFontName.Text
            Sv(54) = Me.txt_WerknemerFontSize.Text

            Sv(55) = Drawing.ColorTranslator.ToOle(Me.cmd_WerknemerFontColor.BackColor).ToString
            Sv(56) = Convert.ToInt32(Me.chk_WerknemerFontBold.Checked).ToString
            Sv(57) = Convert.ToInt32(Me.chk_WerknemerFontItalic.Checked).ToString


            Fase = 80
            Sv(60) = Convert.ToInt32(Me.chk_WerknemerKader.Checked).ToString
            ' Constant "1", matching slot 41 in the employer block.
            Sv(61) = "1"
            Sv(62) = lgs_WerknemerKaderPosLeft.GetalAsFormatted
            Sv(63) = lgs_WerknemerKaderPosTop.GetalAsFormatted
            Sv(64) = lgs_WerknemerKaderPosRight.GetalAsFormatted
            Sv(65) = lgs_WerknemerKaderPosBottom.GetalAsFormatted

            Sv(66) = Drawing.ColorTranslator.ToOle(Me.cmd_WerknemerkaderBackColor.BackColor).ToString
            Sv(67) = Drawing.ColorTranslator.ToOle(Me.cmd_WerknemerKaderLineColor.BackColor).ToString

            Fase = 90
            'Basislijn
            Sv(70) = lgs_BasisPosLeft.GetalAsFormatted
            ' The base block's left and top position use slots 70 and 71. Slots 72 to 79 hold the
            ' header line's font, colors, bold, italic and frame settings.
            Sv(71) = lgs_BasisPosTop.GetalAsFormatted

            Sv(72) = Me.txt_KopRegelFontName.Text
            Sv(73) = Me.txt_KopRegelFontSize.Text

            Sv(74) = Drawing.ColorTranslator.ToOle(Me.cmd_KopRegelFontColor.BackColor).ToString
            Sv(75) = Drawing.ColorTranslator.ToOle(Me.cmd_KopRegelKaderBackColor.BackColor).ToString

            Sv(76) = Convert.ToInt32(Me.chk_KopRegelFontBold.Checked).ToString
            Sv(77) = Convert.ToInt32(Me.chk_KopRegelFontItalic.Checked).ToString

            Sv(78) = Convert.ToInt32(Me.chk_KopregelKader.Checked).ToString
            Sv(79) = Drawing.ColorTranslator.ToOle(Me.cmd_KopRegelKaderLineColor.BackColor).ToString


            Fase = 100
            ' Slots 80 to 87 follow the same font, color, style and frame order as 72 to 79, but
            ' for the base data lines. The two column widths follow in 88 and 89.
            Sv(80) = Me.txt_BasisFontName.Text
            Sv(81) = Me.txt_BasisFontSize.Text

            Sv(82) = Drawing.ColorTranslator.ToOle(Me.cmd_BasisFontColor.BackColor).ToString
            Sv(83) = Drawing.ColorTranslator.ToOle(Me.cmd_BasisKaderBackColor.BackColor).ToString

            Sv(84) = Convert.ToInt32(Me.chk_BasisFontBold.Checked).ToString
            Sv(85) = Convert.ToInt32(Me.chk_BasisFontItalic.Checked).ToString

            Sv(86) = Convert.ToInt32(Me.chk_BasisKader.Checked).ToString
            Sv(87) = Drawing.ColorTranslator.ToOle(Me.cmd_BasisKaderLineColor.BackColor).ToString

            Sv(88) = lgs_BasisKolom1Breedte.GetalAsFormatted
            Sv(89) = lgs_BasisKolom2Breedte.GetalAsFormatted

            Fase = 110
            ' The cumulative block has no position of its own in Sv, only column widths. Its
            ' placement is governed by the two checkboxes stored in 108 and 109.
            Sv(90) = lgs_CumKolom1Breedte.GetalAsFormatted
            Sv(91) = lgs_CumKolom2Breedte.GetalAsFormatted

            Sv(92) = Me.txt_CumKopregelFontName.Text
            Sv(93) = Me.txt_CumKopregelFontSize.Text

            Sv(94) = Drawing.ColorTranslator.ToOle(Me.cmd_CumKopregelFontColor.BackColor).ToString
            Sv(95) = Drawing.ColorTranslator.ToOle(Me.cmd_CumKopregelBackColor.BackColor).ToString

            Sv(96) = Convert.ToInt32(Me.chk_CumKopregelFontBold.Checked).ToString
            Sv(97) = Convert.ToInt32(Me.chk_CumKopregelFontItalic.Checked).ToString

            Sv(98) = Convert.ToInt32(Me.chk_CumKopregelKader.Checked).ToString
            Sv(99) = Drawing.ColorTranslator.ToOle(Me.cmd_CumKopregelKaderLineColor.BackColor).ToString

            Fase = 120
            Sv(100) = Me.txt_CumGegevensFontName.Text
            Sv(101) = Me.txt_CumGegevensFontSize.Text
            Sv(102) = Drawing.ColorTranslator.ToOle(Me.cmd_CumGegevensFontColor.BackColor).ToString

            Sv(103) = Drawing.ColorTranslator.ToOle(Me.cmd_CumGegevensBackColor.BackColor).ToString
            Sv(104) = Convert.ToInt32(Me.chk_CumGegevensFontBold.Checked).ToString
            Sv(105) = Convert.ToInt32(Me.chk_CumGegevensFontItalic.Checked).ToString
            Sv(106) = Convert.ToInt32(Me.chk_CumGegevensKader.Checked).ToString
            Sv(107) = Drawing.ColorTranslator.ToOle(Me.cmd_CumGegevensKaderLineColor.BackColor).ToString

            ' These two flags tie the cumulative block to the base block, covering equal length
            ' and placement directly below. Unlike the other blocks, there are no left or top
            ' slots for it.
            Sv(108) = Convert.ToInt32(Me.chk_CumEvenlangBasis.Checked).ToString
            Sv(109) = Convert.ToInt32(Me.chk_CumDirectOnderBasis.Checked).ToString

            Fase = 130
            Sv(110) = lgs_BrutoNettoPosLeft.GetalAsFormatted
            Sv(111) = lgs_BrutoNettoPosTop.GetalAsFormatted

            Sv(112) = Me.txt_BrutoNettoKopregelFontName.Text
            Sv(113) = Me.txt_BrutoNettoKopregelFontSize.Text

            Sv(114) = Drawing.ColorTranslator.ToOle(Me.cmd_BrutoNettoKopregelFontColor.BackColor).ToString
            Sv(115) = Drawing.ColorTranslator.ToOle(Me.cmd_BrutoNettoKopregelBackcolor.BackColor).ToString
            Sv(116) = Convert.ToInt32(Me.chk_BrutoNettoKopregelFontBold.Checked).ToString
            Sv(117) = Convert.ToInt32(Me.chk_BrutoNettoKopregelFontItalic.Checked).ToString

            Sv(118) = Convert.ToInt32(Me.chk_BrutoNettoKopregelKader.Checked).ToString
            Sv(119) = Drawing.ColorTranslator.ToOle(Me.cmd_BrutoNettoKopregelKaderLineColor.BackColor).ToString

            Fase = 140
            Sv(120) = Me.txt_BrutoNettoGegevensFontName.Text
            Sv(121) = Me.txt_BrutoNettoGegevensFontSize.Text

            Sv(122) = Drawing.ColorTranslator.ToOle(Me.cmd_BrutoNettoGegevensFontColor.BackColor).ToString
            Sv(123) = Drawing.ColorTranslator.ToOle(Me.cmd_BrutoNettoGegevensBackColor.BackColor).ToString

            Sv(124) = Convert.ToInt32(Me.chk_BrutoNettoGegevensFontBold.Checked).ToString
            Sv(125) = Convert.ToInt32(Me.chk_BrutoNettoGegevensFontItalic.Checked).ToString

            Sv(126) = Convert.ToInt32(Me.chk_BrutoNettoGegevensKader.Checked).ToString
            Sv(127) = Drawing.ColorTranslator.ToOle(Me.cmd_BrutoNettoGegevensKaderLineColor.BackColor).ToString
            ' Only the gross-net data group has this extra right-column color, which is why its
            ' slots run to 128 while the other data groups end on their frame line color.
            Sv(128) = Drawing.ColorTranslator.ToOle(Me.cmd_BrutoNettoGegevensRightColumnColor.BackColor).ToString

            Fase = 150
            Sv(140) = lgs_ReserveringPosLeft.GetalAsFormatted
            Sv(141) = lgs_ReserveringPosTop.GetalAsFormatted

            Sv(142) = Me.txt_ReserveringKopregelFontName.Text
            Sv(143) = Me.txt_ReserveringKopregelFontSize.Text

            Sv(144) = Drawing.ColorTranslator.ToOle(Me.cmd_ReserveringKopregelFontColor.BackColor).ToString
            Sv(145) = Drawing.ColorTranslator.ToOle(Me.cmd_ReserveringKopregelBackcolor.BackColor).ToString

            Sv(146) = Convert.ToInt32(Me.chk_ReserveringKopregelFontBold.Checked).ToString
            Sv(147) = Convert.ToInt32(Me.chk_ReserveringKopregelFontItalic.Checked).ToString

            Sv(148) = Convert.ToInt32(Me.chk_ReserveringKopregelKader.Checked).ToString
            Sv(149) = Drawing.ColorTranslator.ToOle(Me.cmd_ReserveringKopregelKaderLineColor.BackColor).ToString

            Fase = 160
            Sv(150) = Me.txt_ReserveringGegevensFontName.Text
            Sv(151) = Me.txt_ReserveringGegevensFontSize.Text
            Sv(152) = Drawing.ColorTranslator.ToOle(Me.cmd_ReserveringGegevensFontColor.BackColor).ToString

            Sv(153) = Drawing.ColorTranslator.ToOle(Me.cmd_ReserveringGegevensBackcolor.BackColor).ToString
            Sv(154) = Convert.ToInt32(Me.chk_ReserveringGegevensFontBold.Checked).ToString
            Sv(155) = Convert.ToInt32(Me.chk_ReserveringGegevensFontItalic.Checked).ToString

            Sv(156) = Convert.ToInt32(Me.chk_ReserveringGegevensKader.Checked).ToString
            Sv(157) = Drawing.ColorTranslator.ToOle(Me.cmd_ReserveringGegevensKaderLineColor.BackColor).ToString

            Fase = 170
            ' The snip-box flag for placement under the reservations block is written to 179,
            ' outside the 160 to 177 range used by the rest of the snip-box group.
            Sv(179) = Convert.ToInt32(Me.chk_SnipVakOnderReserveringen.Checked).ToString
            Sv(160) = lgs_SnipVakPosLeft.GetalAsFormatted
            Sv(161) = lgs_SnipVakPosTop.GetalAsFormatted

            Sv(162) = Me.txt_SnipVakKopregelFontName.Text
            Sv(163) = Me.txt_SnipVakKopregelFontSize.Text
            Sv(164) = Drawing.ColorTranslator.ToOle(Me.cmd_SnipVakKopregelFontColor.BackColor).ToString
            Sv(165) = Drawing.ColorTranslator.ToOle(Me.cmd_SnipVakKopregelBackColor.BackColor).ToString

            Sv(166) = Convert.ToInt32(Me.chk_SnipVakKopregelFontBold.Checked).ToString
            Sv(167) = Convert.ToInt32(Me.chk_SnipVakKopregelFontItalic.Checked).ToString

            Sv(168) = Convert.ToInt32(Me.chk_SnipVakKopregelKader.Checked).ToString
            Sv(169) = Drawing.ColorTranslator.ToOle(Me.cmd_SnipVakKopregelKaderLineColor.BackColor).ToString

            Fase = 180
            Sv(170) = Me.txt_SnipVakGegevensFontName.Text
            Sv(171) = Me.txt_SnipVakGegevensFontSize.Text

            Sv(172) = Drawing.ColorTranslator.ToOle(Me.cmd_SnipVakGegevensFontColor.BackColor).ToString
            Sv(173) = Drawing.ColorTranslator.ToOle(Me.cmd_SnipVakGegevensBackColor.BackColor).ToString

            Sv(174) = Convert.ToInt32(Me.chk_SnipVakGegevensFontBold.Checked).ToString
            Sv(175) = Convert.ToInt32(Me.chk_SnipVakGegevensFontItalic.Checked).ToString

            Sv(176) = Convert.ToInt32(Me.chk_SnipVakGegevensKader.Checked).ToString
            Sv(177) = Drawing.ColorTranslator.ToOle(Me.cmd_SnipVakGegevensKaderLineColor.BackColor).ToString

            'BOODSCHAP (rapport bijvoegsel)
            Fase = 320
            ' The message settings use slots 185 to 190 plus 178, out of numeric order. Fase jumps
            ' from 180 to 320 for this group.
            Sv(185) = Me.txt_BoodschapFontName.Text
            Sv(186) = Me.txt_BoodschapFontSize.Text
            Sv(189) = Convert.ToInt32(Me.chk_BoodschapFontBold.Checked).ToString
            Sv(190) = Convert.ToInt32(Me.chk_BoodschapFontItalic.Checked).ToString
            Sv(187) = Drawing.ColorTranslator.ToOle(Me.cmd_BoodschapLetterKleur.BackColor).ToString

            Sv(188) = lgs_BoodschapPageLeft.GetalAsFormatted
            ' The message top position goes into 178, the one slot below 179 not used by the
            ' snip-box group.
            Sv(178) = lgs_BoodschapPageTop.GetalAsFormatted

        Catch ke As Exception
            ' Any exception skips every assignment after the failing line, so later Sv slots keep
            ' their previous contents.
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-SchermToSV"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Loads Sv from the stored layout table LO instead of the form. Each layout occupies 200
    ''' consecutive LO entries, and the block is chosen by the active layout code.
    ''' </summary>
    Private Sub LayoutToSV()

        Try
            Fase = 0
            ErBnaam = ""

            'Lees de waarden uit de Layout-gegevens (LO) en zet ze in het werk-array SV
            Dim iOffset As Integer

            ' When multiUser holds this specific value the layout code is taken from the gebruiker
            ' object; otherwise it comes from instellingen.
            If instellingen.multiUser = "199959" Then
                ' Layout codes are one-based, so 1 is subtracted: layout code 1 gives offset 0 and
                ' selects LO(1) to LO(200), and code 2 selects LO(201) to LO(400).
                iOffset = gebruiker.layOutCode - 1
            Else
                iOffset = instellingen.layOutCode - 1
            End If

            'Algemeen
            For iX = 1 To 190
                ' The main settings come from the last 190 entries of the block. With offset 1,
                ' Sv(1) = LO(211) and Sv(190) = LO(400).
                Sv(iX) = LO(iOffset * 200 + iX + 10)
            Next

            'Boodschap
            For iX = 1 To 10
                ' The first ten entries of the block go to Sv(191) to Sv(200). With offset 1,
                ' Sv(191) = LO(201) and Sv(200) = LO(210). The two loops therefore never write the
                ' same Sv slot.
                Sv(190 + iX) = LO(iOffset * 200 + iX)
            Next

        Catch ke As Exception
            ' As in SchermToSV, a failure leaves Sv only partly copied from LO.
            ErModule = "LS_LayoutOptions-frm_LayoutOptions-LayoutToSV"
            ErPres()
        End Try

    End Sub

End Class
