' Shows an employee's cumulative totals in lgs_ input controls and writes them back into the
' CumEmp array, with each control tied to one fixed index. SetTabDiversen and SetTabGrondslagen
' copy array values into the controls with AddValue. GegevensToArray copies the controls back when
' the form closes, so both directions must use matching indexes. Every method clears
' GeneralFunctions.ErBnaam and Fase on entry. On an exception it records its own ErModule name and
' calls ErPres, so errors are reported here and not passed to the caller.
Imports SelnoDor
Imports LS_Connect_Basic

Partial Public Class frm_Cumulatieven
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies every control back into CumEmp, and the employer link into GeneralFunctions.Emp(59).
    ''' The assignments run in order inside one Try. An exception partway through leaves the earlier
    ''' indexes updated and the later ones at their previous values.
    ''' </summary>
    Private Sub GegevensToArray()
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0
            ' Numeric controls store GetalAsFormatted, so CumEmp holds the formatted string form.
            ' SetTabDiversen and SetTabGrondslagen later pass that string back through AddValue.
            CumEmp(104) = lgs_GewerkteUren.GetalAsFormatted
            CumEmp(107) = lgs_LoonDagen.GetalAsFormatted
            CumEmp(102) = lgs_LoonHeffing.GetalAsFormatted
            CumEmp(110) = lgs_ArbeidsKorting.GetalAsFormatted
            CumEmp(162) = lgs_AantalJarenLevensLoopVerlofKorting.GetalAsFormatted
            CumEmp(161) = lgs_OpgenomenJarenLevensLoopVerlofKorting.GetalAsFormatted

            ' Each basis comes as a G and B pair stored 50 apart. G values occupy 121 to 130 and B
            ' values 171 to 180. For example, Loon G sits at 121 and Loon B at 171.
            CumEmp(121) = lgs_GrondslagLoonG.GetalAsFormatted
            CumEmp(171) = lgs_GrondslagLoonB.GetalAsFormatted

            CumEmp(122) = lgs_GrondslagPensioenG.GetalAsFormatted
            CumEmp(172) = lgs_GrondslagPensioenB.GetalAsFormatted

            CumEmp(123) = lgs_GrondslagVutG.GetalAsFormatted
            CumEmp(173) = lgs_GrondslagVutB.GetalAsFormatted

            CumEmp(125) = lgs_GrondslagWaoGatG.GetalAsFormatted
            CumEmp(175) = lgs_GrondslagWaoGatB.GetalAsFormatted

            CumEmp(124) = lgs_GrondslagLoonvdLoonheffingG.GetalAsFormatted
            CumEmp(174) = lgs_GrondslagLoonvdLoonheffingB.GetalAsFormatted

            CumEmp(126) = lgs_GrondslagZvwLoonG.GetalAsFormatted
            CumEmp(176) = lgs_GrondslagZvwLoonB.GetalAsFormatted

            CumEmp(127) = lgs_GrondslagSvwLoonG.GetalAsFormatted
            CumEmp(177) = lgs_GrondslagSvwLoonB.GetalAsFormatted

            CumEmp(128) = lgs_Grondslag8AG.GetalAsFormatted
            CumEmp(178) = lgs_Grondslag8AB.GetalAsFormatted

            CumEmp(129) = lgs_Grondslag9BG.GetalAsFormatted
            CumEmp(179) = lgs_Grondslag9BB.GetalAsFormatted

            CumEmp(130) = lgs_GrondslagNettoG.GetalAsFormatted
            CumEmp(180) = lgs_GrondslagNettoB.GetalAsFormatted

            ' The pension, insurance and social fund parts are copied from Text rather than as a
            ' formatted number. They keep the same 50 offset between werkgever and werknemer
            ' blocks. Werkgever part n sits at 130+n, 140+n or 150+n, and the matching werknemer
            ' part sits 50 higher. For example, pension werkgever part 3 is at 133 and werknemer
            ' part 3 is at 183.
            CumEmp(131) = lgs_PensioenWerkgeversDeel1.Text
            CumEmp(132) = lgs_PensioenWerkgeversDeel2.Text
            CumEmp(133) = lgs_PensioenWerkgeversDeel3.Text
            CumEmp(134) = lgs_PensioenWerkgeversDeel4.Text
            CumEmp(135) = lgs_PensioenWerkgeversDeel5.Text
            CumEmp(136) = lgs_PensioenWerkgeversDeel6.Text
            CumEmp(137) = lgs_PensioenWerkgeversDeel7.Text
            CumEmp(138) = lgs_PensioenWerkgeversDeel8.Text
            CumEmp(139) = lgs_PensioenWerkgeversDeel9.Text
            CumEmp(140) = lgs_PensioenWerkgeversDeel10.Text

            CumEmp(181) = lgs_PensioenWerknemersDeel1.Text
            CumEmp(182) = lgs_PensioenWerknemersDeel2.Text
            CumEmp(183) = lgs_PensioenWerknemersDeel3.Text
            CumEmp(184) = lgs_PensioenWerknemersDeel4.Text
            CumEmp(185) = lgs_PensioenWerknemersDeel5.Text
            CumEmp(186) = lgs_PensioenWerknemersDeel6.Text
            CumEmp(187) = lgs_PensioenWerknemersDeel7.Text
            CumEmp(188) = lgs_PensioenWerknemersDeel8.Text
            CumEmp(189) = lgs_PensioenWerknemersDeel9.Text
            CumEmp(190) = lgs_PensioenWerknemersDeel10.Text

            CumEmp(141) = lgs_VerzekeringWerkgeverDeel1.Text
            CumEmp(142) = lgs_VerzekeringWerkgeverDeel2.Text
            CumEmp(143) = lgs_VerzekeringWerkgeverDeel3.Text
            CumEmp(144) = lgs_VerzekeringWerkgeverDeel4.Text
            CumEmp(145) = lgs_VerzekeringWerkgeverDeel5.Text
            CumEmp(146) = lgs_VerzekeringWerkgeverDeel6.Text
            CumEmp(147) = lgs_VerzekeringWerkgeverDeel7.Text
            CumEmp(148) = lgs_VerzekeringWerkgeverDeel8.Text
            CumEmp(149) = lgs_VerzekeringWerkgeverDeel9.Text
            CumEmp(150) = lgs_VerzekeringWerkgeverDeel10.Text

            CumEmp(191) = lgs_VerzekeringWerknemerDeel1.Text
            CumEmp(192) = lgs_VerzekeringWerknemerDeel2.Text
            CumEmp(193) = lgs_VerzekeringWerknemerDeel3.Text
            CumEmp(194) = lgs_VerzekeringWerknemerDeel4.Text
            CumEmp(195) = lgs_VerzekeringWerknemerDeel5.Text
            CumEmp(196) = lgs_VerzekeringWerknemerDeel6.Text
            CumEmp(197) = lgs_VerzekeringWerknemerDeel7.Text
            CumEmp(198) = lgs_VerzekeringWerknemerDeel8.Text
            CumEmp(199) = lgs_VerzekeringWerknemerDeel9.Text
            CumEmp(200) = lgs_VerzekeringWerknemerDeel10.Text

            ' A link value of zero clears Emp(59). Any other value builds a key from the literal
            ' v2n, the current GeneralFunctions.WgNr and the formatted link number. For example,
            ' WgNr 12 with a formatted value of 5 gives v2n125. This slot lives in
            ' GeneralFunctions.Emp, not in CumEmp.
            If lgs_WerkgeverVerbinden.GetalAsInteger = 0 Then
                GeneralFunctions.Emp(59) = ""
            Else
                GeneralFunctions.Emp(59) = "v2n" & GeneralFunctions.WgNr & lgs_WerkgeverVerbinden.GetalAsFormatted
            End If

            CumEmp(151) = lgs_SociaalFondsWerkgever1.Text
            CumEmp(152) = lgs_SociaalFondsWerkgever2.Text
            CumEmp(153) = lgs_SociaalFondsWerkgever3.Text
            CumEmp(154) = lgs_SociaalFondsWerkgever4.Text
            CumEmp(155) = lgs_SociaalFondsWerkgever5.Text
            CumEmp(156) = lgs_SociaalFondsWerkgever6.Text
            CumEmp(157) = lgs_SociaalFondsWerkgever7.Text
            CumEmp(158) = lgs_SociaalFondsWerkgever8.Text
            CumEmp(159) = lgs_SociaalFondsWerkgever9.Text
            CumEmp(160) = lgs_SociaalFondsWerkgever10.Text

            CumEmp(201) = lgs_SociaalFondsWerknemer1.Text
            CumEmp(202) = lgs_SociaalFondsWerknemer2.Text
            CumEmp(203) = lgs_SociaalFondsWerknemer3.Text
            CumEmp(204) = lgs_SociaalFondsWerknemer4.Text
            CumEmp(205) = lgs_SociaalFondsWerknemer5.Text
            CumEmp(206) = lgs_SociaalFondsWerknemer6.Text
            CumEmp(207) = lgs_SociaalFondsWerknemer7.Text
            CumEmp(208) = lgs_SociaalFondsWerknemer8.Text
            CumEmp(209) = lgs_SociaalFondsWerknemer9.Text
            CumEmp(210) = lgs_SociaalFondsWerknemer10.Text


        Catch ex As Exception
            ' Errors are reported under this method's own name. FormClosing calls this method, but
            ' a failure is handled in this Catch, so FormClosing's own handler does not see it and
            ' the close goes ahead.
            GeneralFunctions.ErModule = "Empl-frm_Cumulatieven-GegevensToArray"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Me.Close raises FormClosing, which writes the controls back through GegevensToArray, so this
    ''' button needs no save step of its own.
    ''' </summary>
    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Empl-frm_Cumulatieven-cmd_Einde_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saving here means the values are written back on every close path, including the window's
    ''' close box, not only on cmd_Einde. The event arguments are never used to cancel the close, so
    ''' the form closes even after a reported error.
    ''' </summary>
    Private Sub frm_Cumulatieven_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            GegevensToArray()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Empl-frm_Cumulatieven-FormClosing"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the general totals from CumEmp using the same indexes GegevensToArray writes. A value
    ''' left unchanged returns to the same slot when the form closes.
    ''' </summary>
    Private Sub SetTabDiversen()
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            lgs_LoonDagen.AddValue(CumEmp(107))
            lgs_GewerkteUren.AddValue(CumEmp(104))
            lgs_LoonHeffing.AddValue(CumEmp(102))
            lgs_ArbeidsKorting.AddValue(CumEmp(110))
            lgs_AantalJarenLevensLoopVerlofKorting.AddValue(CumEmp(162))
            lgs_OpgenomenJarenLevensLoopVerlofKorting.AddValue(CumEmp(161))

        Catch ex As Exception
            GeneralFunctions.ErModule = "Empl-frm_Cumulatieven-SetTabDiversen"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the basis tab, reading G controls from 121 to 130 and B controls from 171 to 180. Each
    ''' index here matches the one GegevensToArray writes for the same control, so the two lists
    ''' must be changed together.
    ''' </summary>
    Private Sub SetTabGrondslagen()
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            lgs_GrondslagLoonG.AddValue(CumEmp(121))
            lgs_GrondslagLoonB.AddValue(CumEmp(171))
            lgs_GrondslagPensioenG.AddValue(CumEmp(122))
            lgs_GrondslagPensioenB.AddValue(CumEmp(172))
            lgs_GrondslagVutG.AddValue(CumEmp(123))
            lgs_GrondslagVutB.AddValue(CumEmp(173))
            lgs_GrondslagLoonvdLoonheffingG.AddValue(CumEmp(124))
            lgs_GrondslagLoonvdLoonheffingB.AddValue(CumEmp(174))
            lgs_GrondslagWaoGatG.AddValue(CumEmp(125))
            lgs_GrondslagWaoGatB.AddValue(CumEmp(175))
            lgs_GrondslagZvwLoonG.AddValue(CumEmp(126))
            lgs_GrondslagZvwLoonB.AddValue(CumEmp(176))
            lgs_GrondslagSvwLoonG.AddValue(CumEmp(127))
            lgs_GrondslagSvwLoonB.AddValue(CumEmp(177))
            lgs_Grondslag8AG.AddValue(CumEmp(128))
            lgs_Grondslag8AB.AddValue(CumEmp(178))
            lgs_Grondslag9BG.AddValue(CumEmp(129))
            lgs_Grondslag9BB.AddValue(CumEmp(179))
            lgs_GrondslagNettoG.AddValue(CumEmp(130))
            lgs_GrondslagNettoB.AddValue(CumEmp(180))
        Catch ex As Exception
            GeneralFunctions.ErModule = "Empl-frm_Cumulatieven-SetTabGrondslagen"
            GeneralFunctions.ErPres()
        End Try
    End Sub


End Class
