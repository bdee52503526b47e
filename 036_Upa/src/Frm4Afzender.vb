' Lets the user choose who submits the pension return, the employer (OptInz0) or the office
' (OptInz1), and fills contact person, phone and relation number from the employer record WG or
' from the licence data LicGeg. Load builds the instruction text, computes the sequence number and
' restores the submitter choice and the LIS flag from fixed positions in WG(40). When AllTheWay is
' set, Load calls cmdOK_Click itself, so the form is passed without input. cmdOK_Click validates
' the input, writes changed values back to LicGeg or WG, fills the shared x-prefixed fields,
' builds the file name through BeginXml, then opens Frm5Log3 and closes. Each method with a body
' catches errors by setting ErModule and calling ErPres, with Fase marking the last step reached.
Imports SelnoDor
Public Class Frm4Afzender
    Dim LengteVeldRelatienr As Integer = 7
    Dim LengteFoutmelding As String = ""

    ''' <summary>
    ''' F1 and F2 both open HelpLink through Process.Start. SuppressKeyPress keeps the key from
    ''' reaching the focused control. Fase and ErBnaam are reset first, so an error here is not
    ''' reported with a step left over from earlier code.
    ''' </summary>
    Private Sub Frm4Afzender_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Fase = 0
        ErBnaam = ""
        Try

            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Process.Start(HelpLink)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - Form_KeyDown"
            ErPres()
        End Try

    End Sub

    Private Sub FrmAfzender_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Try
                ' Wrapped in its own empty Try so that a failure to bring the window forward does
                ' not abort the rest of the load.
                Me.BringToFront()
            Catch ex As Exception

            End Try

            ' The instruction text differs by fund flag: ZW, PGB or AGH, and all others. vbCr
            ' separates the lines, and the last sentence is added in every case.
            Dim Tekst As String = "LET OP " & vbCr & vbCr
            If UpaVoorZW Then
                Tekst &= "De inzender moet bij PFZW bekend staan als gemachtigde. Als dat niet zo is wordt de aangifte afgekeurd."
                Tekst &= vbCr
            ElseIf UpaVoorPGB Or UpaVoorAGH Then
                Tekst &= "Als u de pensioenaangifte verstuurt via LIS dan vinkt u dat hieronder aan. "
                Tekst &= vbCr
                Tekst &= "Als u de pensioenaangifte verstuurt via uw LogiPoort kies dan wie de inzender is en vul het relatienummer in. "
                Tekst &= vbCr
            Else
                Tekst &= "Kies hieronder wie de inzender is en vul zo nodig het relatienummer in. "
                Tekst &= vbCr
            End If
            Tekst &= "Als u deze verstuurt via LogiPoort dan moet het relatienummer gelijk zijn aan dat in LogiPoort."
            Tekst = If(Tekst Is Nothing, "", Tekst)
            label3.Text = Tekst
            Me.Text = "Inzender  " & Jaar & "  " & WgNaam
            ' Sets UpaVolgInXml. Because txtVolgnr is hidden and emptied below, the length-4 test
            ' in cmdOK_Click does not replace this computed value unless the box is filled
            ' elsewhere.
            Call BepaalUPAVolgnummer()
            lblContPers.Visible = True
            txtContPers.Visible = True

            lblTelnr.Visible = True
            txtTelnr.Visible = True

            lblUpaRelNr.Text = "Relatienr Inz Pensioenfonds"
            LengteVeldRelatienr = 6
            LengteFoutmelding = "Formaat relatienummer moet zijn: 123456 (altijd 6 cijfers)"
            txtVolgnr.Visible = False
            lblVolgnr.Visible = False
            txtVolgnr.Text = ""
            txtWgAansluitnr.Visible = False
            lblWgAanslNr.Visible = False
            ' The LIS checkbox is offered only for these five fund flags. For other funds it is
            ' hidden, but it is still checked or unchecked below from WG(40).
            If UpaVoorPGB Or UpaVoorAGH Or UpaVoorTKP Or UpaVoorCEN Or UpaVoorCAP Then
                chkViaLis.Visible = True
            Else
                chkViaLis.Visible = False
            End If
            ' Appending 50 spaces lets Substring(49, 1) run on a short WG(40) without throwing.
            ' For example, a 20-character value yields a space at index 49, so the box stays
            ' unchecked. Only "1" means the return is sent via LIS.
            If (WG(40) & Space(50)).Substring(49, 1) = "1" Then
                chkViaLis.Checked = True

            Else
                chkViaLis.Checked = False
            End If
            ' "W" at index 33 selects the employer as submitter. Anything else, including "L" or a
            ' padding space, selects the office. Setting Checked raises CheckedChanged when the
            ' state changes, and that runs OptInz to fill the text boxes.
            If (WG(40) & Space(34)).Substring(33, 1) = "W" Then
                OptInz0.Checked = True
            Else
                OptInz1.Checked = True
            End If
            LeesLicentieGegevens()
            ' The affiliation number comes from WG(13), both into the hidden text box and into the
            ' shared wgAansluitnummer. txtWgAansluitnr_LostFocus can later overwrite it.
            txtWgAansluitnr.Text = WG(13)
            wgAansluitnummer = WG(13)
            ' A relation number of exactly "\" without LIS turns off AllTheWay, so the form waits
            ' for the user instead of passing straight on.
            If txtUpaRelatienr.Text.Trim = "\" And Not chkViaLis.Checked Then
                AllTheWay = False
            End If
            If AllTheWay Then
                ' cmdOK_Click runs inside Load. On success it shows Frm5Log3 and closes this form
                ' before the form is ever shown to the user.
                Call cmdOK_Click(sender, e)
            End If
        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - FormLoad"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts at True and is set to False only by a failed rule. If an exception occurs, ErPres is
    ''' called and the result stays True. For ZW, a value longer than 9 characters (for example 10
    ''' digits) gives a warning: OK returns False and selects the text for correction, while Cancel
    ''' accepts the value. Other funds except CEN fail on a value made only of zeros and spaces.
    ''' Every fund fails on "\".
    ''' </summary>
    Private Function CheckUpaRelatieNummer() As Boolean
        CheckUpaRelatieNummer = True
        Try
            If UpaVoorZW Then

                If txtUpaRelatienr.Text.Length > 9 Then

                    Antw = MessageBox.Show("UPA/PFZW Relatienummer mag maximaal 9 posities zijn ", "UPA relatienummer",
                                                     MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                    If Antw = DialogResult.Cancel Then
                        CheckUpaRelatieNummer = True
                    Else

                        CheckUpaRelatieNummer = False
                        Try
                            txtUpaRelatienr.SelectAll()
                            txtUpaRelatienr.Focus()

                        Catch ex As Exception

                        End Try
                    End If

                End If
            ElseIf Not UpaVoorCEN Then
                ' Removing zeros and trimming reduces "0000000" or "000 000" to "", which fails.
                ' "0012" reduces to "12" and passes.
                If txtUpaRelatienr.Text.Replace("0", "").Trim() = "" Then
                    CheckUpaRelatieNummer = False
                    Antw = MessageBox.Show("Relatienummer svp invullen of andere afzender kiezen.", "UPA relatienummer",
                                                     MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            If txtUpaRelatienr.Text.Trim = "\" Then
                CheckUpaRelatieNummer = False
                Antw = MessageBox.Show("Relatienummer is onjuist = " & txtUpaRelatienr.Text.Trim, "UPA relatienummer",
                                                     MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - CheckUpaRelatieNummer"
            ErPres()
        End Try
    End Function

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim SchrijfWg As Boolean, GaNaarSchermLicentiegegevens As Boolean
        Try
            Fase = 1
            ' InzendenViaLis is shared state mirroring the checkbox. When it is True, the
            ' relation-number check below is skipped entirely.
            If chkViaLis.Checked Then
                InzendenViaLis = True
            Else
                InzendenViaLis = False
            End If
            Fase = 2
            If Not InzendenViaLis Then
                If Not CheckUpaRelatieNummer() Then
                    Exit Sub
                End If
            End If
            Fase = 3
            ' When AllTheWay is set, the whole validation and write-back block is skipped, and
            ' control goes straight to the output folder step and the next form.
            If Not AllTheWay Then
                ' Office as submitter. Contact and phone are copied to LicGeg(3) and LicGeg(4)
                ' only when BuddyInzender is hidden and multiUser differs from "199959". The
                ' relation number goes into the LicGeg slot for the active fund, the same slots
                ' OptInz reads. Any change sets the flag, so SchrijfLicentieGegevens runs at most
                ' once.
                If OptInz1.Checked Then
                    If BuddyInzender.Visible = False Then
                        If Not instellingen.multiUser = "199959" Then
                            If txtContPers.Text <> LicGeg(3) Or txtTelnr.Text <> LicGeg(4) Then
                                LicGeg(3) = txtContPers.Text
                                LicGeg(4) = txtTelnr.Text
                                GaNaarSchermLicentiegegevens = True
                            End If
                        End If
                    End If
                    Fase = 46
                    If UpaVoorCEN Then          '2023
                        If LicGeg(16) <> txtUpaRelatienr.Text Then
                            LicGeg(16) = txtUpaRelatienr.Text
                            GaNaarSchermLicentiegegevens = True
                        End If
                    ElseIf UpaVoorTKP Then      '2019
                        If LicGeg(19) <> txtUpaRelatienr.Text Then
                            LicGeg(19) = txtUpaRelatienr.Text
                            GaNaarSchermLicentiegegevens = True
                        End If
                    ElseIf UpaVoorCAP Then      '2019
                        If LicGeg(22) <> txtUpaRelatienr.Text Then
                            LicGeg(22) = txtUpaRelatienr.Text
                            GaNaarSchermLicentiegegevens = True
                        End If
                    ElseIf UpaVoorZW Then      '2021
                        If LicGeg(25) <> txtUpaRelatienr.Text Then
                            LicGeg(25) = txtUpaRelatienr.Text
                            GaNaarSchermLicentiegegevens = True
                        End If
                    ElseIf UpaVoorPGB Then
                        If LicGeg(27) <> txtUpaRelatienr.Text Then
                            LicGeg(27) = txtUpaRelatienr.Text
                            GaNaarSchermLicentiegegevens = True
                        End If
                    ElseIf UpaVoorAGH Then
                        If LicGeg(28) <> txtUpaRelatienr.Text Then
                            LicGeg(28) = txtUpaRelatienr.Text
                            GaNaarSchermLicentiegegevens = True
                        End If
                    ElseIf UpaVoorAZL Then
                        If LicGeg(29) <> txtUpaRelatienr.Text Then
                            LicGeg(29) = txtUpaRelatienr.Text
                            GaNaarSchermLicentiegegevens = True
                        End If
                    ElseIf UpaVoorSAG Then
                        If LicGeg(33) <> txtUpaRelatienr.Text Then
                            LicGeg(33) = txtUpaRelatienr.Text
                            GaNaarSchermLicentiegegevens = True
                        End If
                    ElseIf UpaVoorPMT Then
                        ' Unlike the other branches, PMT compares and stores the trimmed text. The
                        ' assignment always happens, but the flag is raised only on a difference.
                        GaNaarSchermLicentiegegevens = GaNaarSchermLicentiegegevens Or LicGeg(34) <> txtUpaRelatienr.Text.Trim
                        LicGeg(34) = txtUpaRelatienr.Text.Trim
                    End If
                    If GaNaarSchermLicentiegegevens Then
                        Call SchrijfLicentieGegevens()
                    End If
                Else 'Optinz0 (inzender is werkgever)
                    ' For ZW this is the first all-zero test on this path, because
                    ' CheckUpaRelatieNummer checks only length for ZW.
                    If Not InzendenViaLis And Not UpaVoorCEN Then
                        Oude = txtUpaRelatienr.Text.Replace("0", "").Trim
                        If Oude = "" Then
                            MessageBox.Show("Relatienummer is niet correct. ",
                                "UPA", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                    End If
                    Fase = 13
                    ' WG(7), WG(8) and RelatienummerInWg are updated only when they differ.
                    ' SchrijfWg collects these changes so SchrijfWgVoorUpa runs once at most.
                    If WG(7) <> txtContPers.Text Then
                        WG(7) = txtContPers.Text
                        SchrijfWg = True
                    End If
                    If WG(8) <> txtTelnr.Text Then
                        WG(8) = txtTelnr.Text
                        SchrijfWg = True
                    End If
                    If RelatienummerInWg <> txtUpaRelatienr.Text Then
                        Fase = 151
                        RelatienummerInWg = txtUpaRelatienr.Text
                        SchrijfWg = True
                    End If
                    Fase = 16
                    ' Pads WG(40) with "0" to at least 50 characters so that Substring(33, 1)
                    ' below cannot throw. Reads use 0-based indexes 33 and 49; the writes pass 34
                    ' and 50 for the same flags.
                    Do While WG(40).Length < 50
                        WG(40) &= "0"
                    Loop
                    ' "W" or "L" stored here is what Load reads back at index 33. "L" is not "W",
                    ' so the next Load selects OptInz1.
                    If OptInz0.Checked Then
                        If WG(40).Substring(33, 1) <> "W" Then
                            WG(40) = VervangDeelString(WG(40), 34, "W")
                            SchrijfWg = True
                        End If
                    ElseIf OptInz1.Checked Then
                        If WG(40).Substring(33, 1) <> "L" Then
                            WG(40) = VervangDeelString(WG(40), 34, "L")
                            SchrijfWg = True
                        End If
                    End If
                    ' Both flag reads pad with Space(50), so a WG(40) shorter than 50 characters
                    ' would yield a space at index 49, which is neither "0" nor "1". After the
                    ' padding above, index 49 holds "0" when no flag was stored yet.
                    If chkViaLis.Checked And (WG(40) & Space(50)).Substring(49, 1) = "0" Then
                        WG(40) = VervangDeelString(WG(40), 50, "1")
                        SchrijfWg = True
                    ElseIf Not chkViaLis.Checked And (WG(40) & Space(50)).Substring(49, 1) = "1" Then
                        WG(40) = VervangDeelString(WG(40), 50, "0")
                        SchrijfWg = True
                    End If
                    Fase = 31
                    If SchrijfWg Then
                        SchrijfWgVoorUpa()
                    End If

                End If
                ' The x fields are cut to 35 and 25 characters. For example, a 40-character
                ' contact name keeps its first 35.
                xContPers = txtContPers.Text
                xTelnr = txtTelnr.Text

                If Len(xContPers) > 35 Then
                    xContPers = Strings.Left(xContPers, 35)
                End If
                If Len(xTelnr) > 25 Then
                    xTelnr = Strings.Left(xTelnr, 25)
                End If

                Fase = 300
                ' Only these three exact values are rejected here, so "00" passes. AllTheWay is
                ' cleared so the user stays on the form to correct the number.
                If txtUpaRelatienr.Text = "" Or txtUpaRelatienr.Text = " " Or txtUpaRelatienr.Text = "0000000" Then
                    AllTheWay = False
                    MessageBox.Show("Geef het relatienummer op.")
                    Exit Sub
                End If
                Fase = 304
                If txtContPers.Text.Trim = "" Then
                    MessageBox.Show("Vul svp contactpersoon in.")
                    AllTheWay = False
                    Exit Sub
                End If
                Fase = 317
                ' The PGB relation number keeps its case; for all other funds it is uppercased
                ' into xUpaRelatie.
                If UpaVoorPGB Then
                    xUpaRelatie = txtUpaRelatienr.Text
                Else
                    xUpaRelatie = txtUpaRelatienr.Text.ToUpper
                End If

                Fase = 318
                '«Volgnummer uitvoer wordt bij elke UPA-aangifte verhoogd met 1» In de xml mogen maximaal 4 posities staan.

                Fase = 319
                ' Only a 4-character entry that differs replaces the value computed by
                ' BepaalUPAVolgnummer.
                If txtVolgnr.Text.Length = 4 And txtVolgnr.Text <> UpaVolgInXml Then
                    UpaVolgInXml = txtVolgnr.Text
                End If
                Fase = 320

                ' Runs after the relation number and sequence fields are set, and fills XKenmerk
                ' with the output file name.
                Call BeginXml()

            End If
            Fase = 1211
            Dim OudeMap As String
            Fase = 1212
            ' The folder in LicGeg(18) is tested by changing into it, with a trailing backslash
            ' added. If that works, Xom gets the stored value unchanged; if not, Xom gets "\". The
            ' previous current directory is restored afterwards, so the test leaves the process
            ' directory as it was.
            If XMLBapi Then
                OudeMap = CurDir()
                Fout = 0
                Oude = LicGeg(18)
                If Strings.Right(Oude, 1) <> "\" Then
                    Oude &= "\"
                End If
                Fase = 21001
                Try
                    ChDir(Oude)
                Catch ex As Exception
                    Fout = 1
                End Try
                If Fout = 0 Then
                    Xom = LicGeg(18)
                Else
                    Xom = "\"
                End If
                Fase = 1213
                ChDir(OudeMap)
            Else
                Xom = "\"
            End If
            Fase = 1212
            ' Xom is stored in LicGeg(18) for XMLBapi, otherwise in LicGeg(19) only when XMLmaken
            ' is set.
            If XMLBapi Then
                LicGeg(18) = Xom
            Else
                If XMLmaken Then
                    LicGeg(19) = Xom
                End If
            End If

            Fase = 1322
            ' The next form is shown before this one closes.
            Frm5Log3.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - CmdOK_click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The index is TijdvakcodeDezeAangifte as Int32. If UpaVolgnr at that index is above zero, the
    ''' next number is padded to at least 4 digits, so 7 gives "0008"; longer values such as 12345
    ''' give "12346" without truncation. Otherwise WgNr plus "0" is used, so WgNr "15" gives "150".
    ''' A failed conversion or a bad index leaves UpaVolgInXml unchanged and calls ErPres.
    ''' </summary>
    Public Sub BepaalUPAVolgnummer()
        Try
            Dim xij As Integer = ConvertToInt32(TijdvakcodeDezeAangifte)
            If UpaVolgnr(xij) > 0 Then
                UpaVolgInXml = (UpaVolgnr(xij) + 1).ToString
                Do While UpaVolgInXml.Length < 4
                    UpaVolgInXml = "0" & UpaVolgInXml
                Loop
            Else
                UpaVolgInXml = WgNr & "0"
            End If

        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - Sub BepaalUpaVolgnummer"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds XKenmerk as "UPA_" plus the tax number, the reference, the timestamp and "_UPA.XML",
    ''' joined by underscores. A 9-digit tax number such as 123456789 becomes 000123456789. A number
    ''' over 12 digits only shows a message and stays in the name at full length.
    ''' </summary>
    Public Sub BeginXml()
        Try
            Dim ldg As String = "UPA_"
            Oude = LBnrZonderPunten(WG(12))
            If Len(Oude) > 12 Then
                MessageBox.Show("Loonbelastingnummer is te lang")
            End If
            Do While Len(Oude) < 12
                Oude = "0" & Oude
            Loop
            ldg &= Oude & "_"
            ' Drops the first character of LogiKlantnr; an empty value throws and is reported
            ' through ErPres.
            Dim Volg As String = LogiKlantnr.Substring(1)
            ' The reference is a prefix, then K plus the customer number, W plus WgNr, J plus the
            ' last two digits of Jaar, P plus the period code and T plus XOpslagVolgNr. It is cut
            ' to 32 characters.
            If UitvoerderKenmerk = "PZW" Then
                Oude = "PFZWK" & Volg & "W" & WgNr & "J" & Strings.Right(Jaar, 2) & "P" & TijdvakcodeDezeAangifte & "T" & XOpslagVolgNr
            Else
                Oude = UitvoerderKenmerk & "K" & Volg & "W" & WgNr & "J" & Strings.Right(Jaar, 2) & "P" & TijdvakcodeDezeAangifte & "T" & XOpslagVolgNr
            End If

            If Len(Oude) > 32 Then
                Oude = Strings.Left(Oude, 32)
            End If

            ldg &= Oude & "_"
            ' An existing XmlTijdstip is reused, so repeated calls keep the same time in the name.
            ' T, colons and hyphens are removed to leave digits only.
            If XmlTijdstip = "" Then
                XmlTijdstip = DatumTijdVoorXml()
            End If
            ldg &= XmlTijdstip.Replace("T", "").Replace(":", "").Replace("-", "") & "_UPA.XML"
            XKenmerk = ldg
        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - Sub BeginXml"
            ErPres()
        End Try
    End Sub

    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click
        Try
            ' The module's open state is written before the application quits.
            Call SchrijfOpenModuleFix(False, "UPA" & gebruiker.loginNaam)
            Call QuitApplication()
        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - CmdX_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when the button is checked and when it is unchecked. OptInz fills
    ''' the fields for this index without testing Checked.
    ''' </summary>
    Private Sub OptInz0_CheckedChanged(sender As Object, e As EventArgs) Handles OptInz0.CheckedChanged
        Try
            OptInz(0)
        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - OptInz0"
            ErPres()
        End Try
    End Sub

    Private Sub OptInz1_CheckedChanged(sender As Object, e As EventArgs) Handles OptInz1.CheckedChanged
        Try
            OptInz(1)
        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - OptInz1"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 takes contact, phone and relation number from WG and the supplier name from WG(1),
    ''' cut to 35 characters. Other indexes take contact and phone from the logged-in user when
    ''' multiUser is "199959", else from LicGeg, and the relation number from the slot for the
    ''' active fund. If no fund flag matches, the relation box keeps its previous text.
    ''' </summary>
    Private Sub OptInz(Indeks As Integer)
        Try
            If Indeks = 0 Then 'inzender is werkgever
                Fase = 41
                txtContPers.Text = Trim(WG(7))
                txtTelnr.Text = TelNrTien(WG(8))
                Fase = 42
                txtUpaRelatienr.Text = RelatienummerInWg
                xUpaLeverancier = WG(1).Trim
                If xUpaLeverancier.Length > 35 Then xUpaLeverancier = xUpaLeverancier.Substring(0, 35)
            Else
                Fase = 43
                If instellingen.multiUser = "199959" Then
                    Fase = 44
                    txtContPers.Text = gebruiker.naamInLoonAangifte
                    txtTelnr.Text = TelNrTien(gebruiker.telInLoonAangifte)
                Else
                    Fase = 45
                    txtContPers.Text = LicGeg(3)
                    txtTelnr.Text = TelNrTien(LicGeg(4))
                End If
                Fase = 46
                If UpaVoorCEN Then          '2023
                    txtUpaRelatienr.Text = LicGeg(16)
                    txtUpaRelatienr.Enabled = True
                ElseIf UpaVoorTKP Then      '2019
                    txtUpaRelatienr.Text = LicGeg(19)
                ElseIf UpaVoorCAP Then      '2019
                    txtUpaRelatienr.Text = LicGeg(22)
                ElseIf UpaVoorZW Then
                    txtUpaRelatienr.Text = LicGeg(25)
                ElseIf UpaVoorPGB Then
                    txtUpaRelatienr.Text = LicGeg(27)
                ElseIf UpaVoorAGH Then
                    txtUpaRelatienr.Text = LicGeg(28)
                ElseIf UpaVoorAZL Then
                    txtUpaRelatienr.Text = LicGeg(29)
                ElseIf UpaVoorSAG Then
                    txtUpaRelatienr.Text = LicGeg(33)
                ElseIf UpaVoorPMT Then
                    txtUpaRelatienr.Text = LicGeg(34)
                End If
                xUpaLeverancier = instellingen.naamKantoor.Trim
            End If

        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - OptInz"
            ErPres()
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Returns to the employer selection form; Fase and ErBnaam are reset first, as in
            ' KeyDown.
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - Button1_Click"
            ErPres()
        End Try
    End Sub

    Private Sub txtWgAansluitnr_Enter(sender As Object, e As EventArgs) Handles txtWgAansluitnr.Enter
        Try
            ' BeginInvoke delays SelectAll until focus handling has finished, so a mouse click
            ' placing the caret does not undo the selection.
            Me.BeginInvoke(New Action(Sub() txtWgAansluitnr.SelectAll()))
        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - txtWgAansluitnr_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txtWgAansluitnr_LostFocus(sender As Object, e As EventArgs) Handles txtWgAansluitnr.LostFocus
        Try
            ' Overwrites the value taken from WG(13) in Load with whatever the user typed.
            wgAansluitnummer = txtWgAansluitnr.Text
        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - txtWgAansluitnr_LostFocus"
            ErPres()
        End Try
    End Sub

    Private Sub chkViaLis_CheckedChanged(sender As Object, e As EventArgs) Handles chkViaLis.CheckedChanged
    End Sub

    ''' <summary>
    ''' The hint label appears only when LIS is checked for AGH, TKP or CAP, with fund-specific
    ''' text. In every other case it is hidden.
    ''' </summary>
    Private Sub chkViaLis_CheckStateChanged(sender As Object, e As EventArgs) Handles chkViaLis.CheckStateChanged
        Try
            If chkViaLis.Checked AndAlso (UpaVoorAGH Or UpaVoorTKP Or UpaVoorCAP) Then
                lblAGHLis.Visible = True
                If UpaVoorAGH Then
                    lblAGHLis.Text = "Zorg er voor dat deze werkgever bij AGH is aangemeld onder ons nummer PXXXXXXXX. Mail adres is upa@agh.nl"
                ElseIf UpaVoorTKP Then
                    lblAGHLis.Text = "U dient in het portaal van TKP aan te geven dat deze klant via LogiSal-LIS ingediend wordt."
                ElseIf UpaVoorCAP Then
                    lblAGHLis.Text = "U dient in het portaal van Capgemini aan te geven dat deze klant via LogiSal-LIS ingediend wordt."
                End If
            Else
                lblAGHLis.Visible = False
            End If
        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - chkViaLis_CheckStateChanged"
            ErPres()
        End Try
    End Sub

    Private Sub Frm4Afzender_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' For sector "017" only, a one-time notice about the relation number is shown until
            ' the date returned by CDatum.
            If SectorID = "017" Then
                If Date.Now < CDatum("29/02/2020", "00/00/0000") Then
                    Antw = MessageBox.Show("Het relatienummer voor Detailhandel moet u mogelijk eenmalig zelf aanpassen (de eerste 2 posities waren voorheen een code voor Interpolis). Deze melding verschijnt t/m februari. ", "UPA voor detailhandel", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            ErModule = "UPA - - FrmAfzender - Frm4Afzender_Shown"
            ErPres()
        End Try
    End Sub
End Class
