' Fills the thirteen begin/end field pairs of the wage-tax period grid when a choice is made in
' lstLaTv. The first two choices copy dates from DagenFix and the last two write fixed "dd/mm"
' text. Slots a choice does not use are set to "00/00". The shared state Fase and ErBnaam is reset
' on each change. Errors go to ErPres under a module label.
Imports SelnoDor
Imports SelnoDor.CustomComboBoxes
Imports SelnoDor.CustomTextBoxes
Imports SelnoDor.GeneralFunctions
Imports SelnoDor.Windows
Partial Public Class frmWgMut
    Inherits System.Windows.Forms.Form

   Private Sub lstLaTv_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLaTv.SelectedIndexChanged
      Try
         ' Fase and ErBnaam are cleared before the "vanstart" check, so they are reset even when
         ' the handler exits early; Fase then stays 0 for every choice except index 0.
         Fase = 0 : ErBnaam = ""
         If Oude = "vanstart" Then Exit Sub
         ' Only indices 0 to 3 are handled; any other SelectedIndex, such as -1 with no selection,
         ' matches no branch and leaves every field unchanged.
         If lstLaTv.SelectedIndex = 0 Then
            ' Fase becomes 6 only for this choice.
            Fase = 6
            ' Begin field k takes DagenFix(40 + 2k), so MebLaTvBegin5 reads entry 50 and
            ' MebLaTvBegin12 reads entry 64.
            MebLaTvBegin0.Text = DagenFix(40) : MebLaTvBegin1.Text = DagenFix(42) : MebLaTvBegin2.Text = DagenFix(44) : MebLaTvBegin3.Text = DagenFix(46) : MebLaTvBegin4.Text = DagenFix(48) : MebLaTvBegin5.Text = DagenFix(50)
            MebLaTvBegin6.Text = DagenFix(52) : MebLaTvBegin7.Text = DagenFix(54) : MebLaTvBegin8.Text = DagenFix(56) : MebLaTvBegin9.Text = DagenFix(58) : MebLaTvBegin10.Text = DagenFix(60) : MebLaTvBegin11.Text = DagenFix(62)
            MebLaTvBegin12.Text = DagenFix(64)
            ' Each end field takes the odd entry just after its begin, 41 + 2k, so period 0 spans
            ' entries 40 to 41 and period 12 spans entries 64 to 65.
            MebLaTvEind0.Text = DagenFix(41) : MebLaTvEind1.Text = DagenFix(43) : MebLaTvEind2.Text = DagenFix(45) : MebLaTvEind3.Text = DagenFix(47) : MebLaTvEind4.Text = DagenFix(49) : MebLaTvEind5.Text = DagenFix(51)
            MebLaTvEind6.Text = DagenFix(53) : MebLaTvEind7.Text = DagenFix(55) : MebLaTvEind8.Text = DagenFix(57) : MebLaTvEind9.Text = DagenFix(59) : MebLaTvEind10.Text = DagenFix(61) : MebLaTvEind11.Text = DagenFix(63)
            MebLaTvEind12.Text = DagenFix(65)
         ElseIf lstLaTv.SelectedIndex = 1 Then
            ' Same layout shifted up by 30: begin k uses 70 + 2k and end k uses 71 + 2k, so period
            ' 0 spans entries 70 to 71 and period 12 spans entries 94 to 95.
            MebLaTvBegin0.Text = DagenFix(70) : MebLaTvBegin1.Text = DagenFix(72) : MebLaTvBegin2.Text = DagenFix(74) : MebLaTvBegin3.Text = DagenFix(76) : MebLaTvBegin4.Text = DagenFix(78) : MebLaTvBegin5.Text = DagenFix(80)
            MebLaTvBegin6.Text = DagenFix(82) : MebLaTvBegin7.Text = DagenFix(84) : MebLaTvBegin8.Text = DagenFix(86) : MebLaTvBegin9.Text = DagenFix(88) : MebLaTvBegin10.Text = DagenFix(90) : MebLaTvBegin11.Text = DagenFix(92)
            MebLaTvBegin12.Text = DagenFix(94)
            MebLaTvEind0.Text = DagenFix(71) : MebLaTvEind1.Text = DagenFix(73) : MebLaTvEind2.Text = DagenFix(75) : MebLaTvEind3.Text = DagenFix(77) : MebLaTvEind4.Text = DagenFix(79) : MebLaTvEind5.Text = DagenFix(81)
            MebLaTvEind6.Text = DagenFix(83) : MebLaTvEind7.Text = DagenFix(85) : MebLaTvEind8.Text = DagenFix(87) : MebLaTvEind9.Text = DagenFix(89) : MebLaTvEind10.Text = DagenFix(91) : MebLaTvEind11.Text = DagenFix(93)
            MebLaTvEind12.Text = DagenFix(95)
         ElseIf lstLaTv.SelectedIndex = 2 Then
            ' Two half-year periods are written as text; the other eleven pairs get "00/00".
            MebLaTvBegin0.Text = "01/01" : MebLaTvEind0.Text = "30/06"
            MebLaTvBegin1.Text = "01/07" : MebLaTvEind1.Text = "31/12"
            MebLaTvBegin2.Text = "00/00" : MebLaTvEind2.Text = "00/00"
            MebLaTvBegin3.Text = "00/00" : MebLaTvEind3.Text = "00/00"
            MebLaTvBegin4.Text = "00/00" : MebLaTvEind4.Text = "00/00"
            MebLaTvBegin5.Text = "00/00" : MebLaTvEind5.Text = "00/00"
            MebLaTvBegin6.Text = "00/00" : MebLaTvEind6.Text = "00/00"
            MebLaTvBegin7.Text = "00/00" : MebLaTvEind7.Text = "00/00"
            MebLaTvBegin8.Text = "00/00" : MebLaTvEind8.Text = "00/00"
            MebLaTvBegin9.Text = "00/00" : MebLaTvEind9.Text = "00/00"
            MebLaTvBegin10.Text = "00/00" : MebLaTvEind10.Text = "00/00"
            MebLaTvBegin11.Text = "00/00" : MebLaTvEind11.Text = "00/00"
            MebLaTvBegin12.Text = "00/00" : MebLaTvEind12.Text = "00/00"
         ElseIf lstLaTv.SelectedIndex = 3 Then
            ' One period covers the whole year; the other twelve pairs get "00/00".
            MebLaTvBegin0.Text = "01/01" : MebLaTvEind0.Text = "31/12"
            MebLaTvBegin1.Text = "00/00" : MebLaTvEind1.Text = "00/00"
            MebLaTvBegin2.Text = "00/00" : MebLaTvEind2.Text = "00/00"
            MebLaTvBegin3.Text = "00/00" : MebLaTvEind3.Text = "00/00"
            MebLaTvBegin4.Text = "00/00" : MebLaTvEind4.Text = "00/00"
            MebLaTvBegin5.Text = "00/00" : MebLaTvEind5.Text = "00/00"
            MebLaTvBegin6.Text = "00/00" : MebLaTvEind6.Text = "00/00"
            MebLaTvBegin7.Text = "00/00" : MebLaTvEind7.Text = "00/00"
            MebLaTvBegin8.Text = "00/00" : MebLaTvEind8.Text = "00/00"
            MebLaTvBegin9.Text = "00/00" : MebLaTvEind9.Text = "00/00"
            MebLaTvBegin10.Text = "00/00" : MebLaTvEind10.Text = "00/00"
            MebLaTvBegin11.Text = "00/00" : MebLaTvEind11.Text = "00/00"
            MebLaTvBegin12.Text = "00/00" : MebLaTvEind12.Text = "00/00"
         End If
      Catch ex As Exception
         ' Fields already written before the exception keep their new text; only the location
         ' label is set before ErPres is called.
         ErModule = "WG(dn) - FrmWgMut - LstLaTv-SelectedIndexChanged" : ErPres()
      End Try
   End Sub

End Class
