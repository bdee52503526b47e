' Fills the cumulative-totals form's pension, employee-insurance and social-fund tabs, and handles
' Enter/F1/F2 keys and a warning for a linked employer field. On Load the caption is built from
' Emp(1), and the tab routines run one after another. Each tab routine shown here clears the
' shared ErBnaam and Fase fields and writes ten captions from WG into labels found by name in a
' group box. It then copies twenty CumEmp values into the employer and employee fields. Every
' method catches its own exceptions, sets ErModule to its own name and calls ErPres, so a failure
' in one tab does not stop Load from filling the next.
Partial Public Class frm_Cumulatieven
    Inherits System.Windows.Forms.Form

    Private Sub SetTabPensioen()
        ' WG captions for this tab start at index 50 and step by 30, so labels 1 to 10 read
        ' WG(50), WG(80), … WG(320), since 50 + 9 × 30 = 320.
        Const PensioenOffset = 50
        Try
            '---------------------
            SelnoDor.GeneralFunctions.ErBnaam = ""
            SelnoDor.GeneralFunctions.Fase = 0
            '---------------------
            Dim Name As String
            Dim PensioenIndex As Integer = PensioenOffset
            ' Labels are looked up by name in grb_Pensioen.Controls. If a name is not found, the
            ' indexer returns Nothing and setting Text throws. That sends control to the Catch
            ' block, and the later assignments in this routine are skipped.
            For i As Integer = 1 To 10
                Name = "lbl_Pensioen" & i
                grb_Pensioen.Controls(Name).Text = SelnoDor.GeneralFunctions.WG(PensioenIndex)
                PensioenIndex = PensioenIndex + 30
            Next
            ' Employer share for row k comes from CumEmp(130 + k), so rows 1 to 10 read 131 to 140
            ' in the same order as the labels above.
            lgs_PensioenWerkgeversDeel1.Text = CumEmp(131)
            lgs_PensioenWerkgeversDeel2.Text = CumEmp(132)
            lgs_PensioenWerkgeversDeel3.Text = CumEmp(133)
            lgs_PensioenWerkgeversDeel4.Text = CumEmp(134)
            lgs_PensioenWerkgeversDeel5.Text = CumEmp(135)
            lgs_PensioenWerkgeversDeel6.Text = CumEmp(136)
            lgs_PensioenWerkgeversDeel7.Text = CumEmp(137)
            lgs_PensioenWerkgeversDeel8.Text = CumEmp(138)
            lgs_PensioenWerkgeversDeel9.Text = CumEmp(139)
            lgs_PensioenWerkgeversDeel10.Text = CumEmp(140)

            ' Employee share for the same row sits exactly 50 slots above the employer share: row
            ' 1 reads 181 against 131.
            lgs_PensioenWerknemersDeel1.Text = CumEmp(181)
            lgs_PensioenWerknemersDeel2.Text = CumEmp(182)
            lgs_PensioenWerknemersDeel3.Text = CumEmp(183)
            lgs_PensioenWerknemersDeel4.Text = CumEmp(184)
            lgs_PensioenWerknemersDeel5.Text = CumEmp(185)
            lgs_PensioenWerknemersDeel6.Text = CumEmp(186)
            lgs_PensioenWerknemersDeel7.Text = CumEmp(187)
            lgs_PensioenWerknemersDeel8.Text = CumEmp(188)
            lgs_PensioenWerknemersDeel9.Text = CumEmp(189)
            lgs_PensioenWerknemersDeel10.Text = CumEmp(190)

        Catch ex As Exception
            ' Because the exception is handled here, Load still goes on to the later tab routines
            ' after reporting it.
            SelnoDor.GeneralFunctions.ErModule = "Empl-frm_Cumulatieven-SetTabPensioen"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub SetTabWerknemersVerzekeringen()
        ' Insurance captions start at WG(350) and step by 30, so label 10 reads WG(620).
        Const VerzekeringOffset = 350
        Try
            '---------------------
            SelnoDor.GeneralFunctions.ErBnaam = ""
            SelnoDor.GeneralFunctions.Fase = 0
            '---------------------
            Dim Name As String
            Dim VerzekeringIndex As Integer = VerzekeringOffset
            For i As Integer = 1 To 10
                Name = "lbl_WerknemersVerzekering" & i
                grb_WerknemersVerzekeringen.Controls(Name).Text = SelnoDor.GeneralFunctions.WG(VerzekeringIndex)
                VerzekeringIndex = VerzekeringIndex + 30
            Next

            ' Employer insurance amounts are CumEmp(141) to CumEmp(150); the employee amounts
            ' below are 50 slots higher, at 191 to 200.
            lgs_VerzekeringWerkgeverDeel1.Text = CumEmp(141)
            lgs_VerzekeringWerkgeverDeel2.Text = CumEmp(142)
            lgs_VerzekeringWerkgeverDeel3.Text = CumEmp(143)
            lgs_VerzekeringWerkgeverDeel4.Text = CumEmp(144)
            lgs_VerzekeringWerkgeverDeel5.Text = CumEmp(145)
            lgs_VerzekeringWerkgeverDeel6.Text = CumEmp(146)
            lgs_VerzekeringWerkgeverDeel7.Text = CumEmp(147)
            lgs_VerzekeringWerkgeverDeel8.Text = CumEmp(148)
            lgs_VerzekeringWerkgeverDeel9.Text = CumEmp(149)
            lgs_VerzekeringWerkgeverDeel10.Text = CumEmp(150)

            lgs_VerzekeringWerknemerDeel1.Text = CumEmp(191)
            lgs_VerzekeringWerknemerDeel2.Text = CumEmp(192)
            lgs_VerzekeringWerknemerDeel3.Text = CumEmp(193)
            lgs_VerzekeringWerknemerDeel4.Text = CumEmp(194)
            lgs_VerzekeringWerknemerDeel5.Text = CumEmp(195)
            lgs_VerzekeringWerknemerDeel6.Text = CumEmp(196)
            lgs_VerzekeringWerknemerDeel7.Text = CumEmp(197)
            lgs_VerzekeringWerknemerDeel8.Text = CumEmp(198)
            lgs_VerzekeringWerknemerDeel9.Text = CumEmp(199)
            lgs_VerzekeringWerknemerDeel10.Text = CumEmp(200)
            ' Only the last four characters of Emp(59) are shown, and only when it is non-blank
            ' and at least four long. For example, a nine-character value gives Substring(5, 4),
            ' which is characters 6 to 9.
            If SelnoDor.GeneralFunctions.Emp(59).Trim <> "" And SelnoDor.GeneralFunctions.Emp(59).Length >= 4 Then
                lgs_WerkgeverVerbinden.AddValue(SelnoDor.GeneralFunctions.Emp(59).Substring(SelnoDor.GeneralFunctions.Emp(59).Length - 4, 4))
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Empl-frm_Cumulatieven-SetTabWerknemersVerzekeringen"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub SetTabSocialeFondsen()
        ' Social-fund captions start at WG(650) and step by 30, so label 10 reads WG(920).
        Const SocialeFondsenOffset = 650
        Try
            '---------------------
            SelnoDor.GeneralFunctions.ErBnaam = ""
            SelnoDor.GeneralFunctions.Fase = 0
            '---------------------
            Dim Name As String
            Dim SocialeFondsenIndex As Integer = SocialeFondsenOffset
            For i As Integer = 1 To 10
                Name = "lbl_SociaalFonds" & i
                grb_SocialeFondsen.Controls(Name).Text = SelnoDor.GeneralFunctions.WG(SocialeFondsenIndex)
                SocialeFondsenIndex = SocialeFondsenIndex + 30
            Next
            ' Employer social-fund amounts are CumEmp(151) to CumEmp(160); the employee amounts
            ' follow at 201 to 210, again 50 slots higher.
            lgs_SociaalFondsWerkgever1.Text = CumEmp(151)
            lgs_SociaalFondsWerkgever2.Text = CumEmp(152)
            lgs_SociaalFondsWerkgever3.Text = CumEmp(153)
            lgs_SociaalFondsWerkgever4.Text = CumEmp(154)
            lgs_SociaalFondsWerkgever5.Text = CumEmp(155)
            lgs_SociaalFondsWerkgever6.Text = CumEmp(156)
            lgs_SociaalFondsWerkgever7.Text = CumEmp(157)
            lgs_SociaalFondsWerkgever8.Text = CumEmp(158)
            lgs_SociaalFondsWerkgever9.Text = CumEmp(159)
            lgs_SociaalFondsWerkgever10.Text = CumEmp(160)

            lgs_SociaalFondsWerknemer1.Text = CumEmp(201)
            lgs_SociaalFondsWerknemer2.Text = CumEmp(202)
            lgs_SociaalFondsWerknemer3.Text = CumEmp(203)
            lgs_SociaalFondsWerknemer4.Text = CumEmp(204)
            lgs_SociaalFondsWerknemer5.Text = CumEmp(205)
            lgs_SociaalFondsWerknemer6.Text = CumEmp(206)
            lgs_SociaalFondsWerknemer7.Text = CumEmp(207)
            lgs_SociaalFondsWerknemer8.Text = CumEmp(208)
            lgs_SociaalFondsWerknemer9.Text = CumEmp(209)
            lgs_SociaalFondsWerknemer10.Text = CumEmp(210)

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Empl-frm_Cumulatieven-SetTabSocialeFondsen"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_Cumulatieven_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            ' Enter is turned into a Tab keystroke so it moves focus to the next field. Setting
            ' SuppressKeyPress keeps the Enter itself from reaching the focused control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://help.example/kennisbank/cumulatieven")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Empl - frm_Cumulatieven - frm_Cumulatieven_KeyDown"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_Cumulatieven_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '---------------------
            SelnoDor.GeneralFunctions.ErBnaam = ""
            SelnoDor.GeneralFunctions.Fase = 0
            '---------------------
            Text = "Cumulatieven " + SelnoDor.GeneralFunctions.Emp(1) + "."
            ' Each SetTab routine has its own Try/Catch. An error in one is reported there and
            ' does not prevent the following routines from running.
            SetTabDiversen()
            SetTabGrondslagen()
            SetTabPensioen()
            SetTabWerknemersVerzekeringen()
            SetTabSocialeFondsen()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Empl-frm_Cumulatieven-frm_Cumulatieven_Load"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lgs_WerkgeverVerbinden_Leave(sender As Object, e As EventArgs) Handles lgs_WerkgeverVerbinden.Leave
        Try
            '---------------------
            SelnoDor.GeneralFunctions.ErBnaam = ""
            SelnoDor.GeneralFunctions.Fase = 0
            '---------------------
            If lgs_WerkgeverVerbinden.GetalAsInteger <> 0 Then
                MessageBox.Show("U koppelt deze werknemer aan een andere innkomstenverhouding." & Environment.NewLine &
                                "logiSal houdt dan rekening met 2 NUMIV's voor de sociale lasten." & Environment.NewLine &
                                 "Er zijn ook beperkingen:" & Environment.NewLine &
                                 "Dit werkt niet in pensioenberekeningen met een franchise." & Environment.NewLine &
                                 "Dit heeft geen invloed op reserveringen en subsidies" & Environment.NewLine &
                                 "Er wordt alleen gekeken naar boekingen." & Environment.NewLine &
                                "U dient de koppeling ook te maken bij de andere werknemer." & Environment.NewLine &
                                "U kunt met deze werknemer(s) niet meer serieverwerken.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' The module name identifies this handler for ErPres when showing the message box
            ' fails.
            SelnoDor.GeneralFunctions.ErModule = "Empl-frm_Cumulatieven-lgs_WerkgeverVerbinden_Leave"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

End Class
