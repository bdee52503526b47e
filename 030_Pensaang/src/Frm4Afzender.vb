' Collects who sends a pension declaration: either the employer or the licence holder, chosen with
' the OptInz0 and OptInz1 radio buttons. Character 31 of WG(40) stores that choice ("W" for
' employer, anything else for licence holder); Load and Shown read it to select a button, and
' setting a button runs OptInz, which fills the text boxes from WG, LicGeg or gebruiker.
' cmdOK_Click writes changed details back to the licence or employer data, checks the contact
' person and phone number, and calls BeginXml to build the reference XKenmerk and the timestamp
' XmlDatTdAan before opening Frm5Log3. All handlers share module-level variables such as Fase,
' Oude, Fout, AllTheWay, WG and LicGeg. Fase is set before each step, and ErModule names the
' handler before ErPres is called on an exception.
Imports SelnoDorClasses
Imports SelnoDor
Imports System.Security.Permissions


Public Class Frm4Afzender
    Private Sub FrmAfzender_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub
    ''' <summary>
    ''' Resets Fase and ErBnaam on every key press. Enter is turned into a Tab so the user moves
    ''' from field to field, and F1 or F2 opens help at Helplink.
    ''' </summary>
    Private Sub FrmAfzander_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        GeneralFunctions.Fase = 0
        GeneralFunctions.ErBnaam = ""
        Try

            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                ' Suppressing the key keeps the focused control from also handling the original
                ' Enter.
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, Helplink)
                e.SuppressKeyPress = True
            End If

        Catch ex As Exception
            ErModule = "PaSaLorraria - FrmAfzender - Form_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves first, then validates, then builds the output values. Each failed check sets AllTheWay
    ''' to False before returning, so an automatic run from Shown stops and the form stays open for
    ''' input.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim licBijwerken As Boolean
        Dim T As Integer
        Dim WgBijwerken As Boolean
        Try
            Fase = 2
            ' Werkgever bijwerken
            If OptInz1.Checked Then
                ' licentiehouder is inzender
                If instellingen.multiUser = "199959" Then
                    ' geen bewaren
                Else
                    ' Only a change in contact person or phone copies them, together with
                    ' MebLBnrOud, into LicGeg. When multiUser is "199959" these values are never
                    ' stored in LicGeg.
                    If txtContPers.Text = LicGeg(3) _
                     And txtTelnr.Text = LicGeg(4) Then
                    Else
                        LicGeg(3) = txtContPers.Text
                        LicGeg(4) = txtTelnr.Text
                        LicGeg(11) = MebLBnrOud.Text
                        licBijwerken = True
                    End If
                End If
                ' The office name is compared separately, so a change here alone still sets
                ' licBijwerken.
                If txtKantoornaam.Text = LicGeg(30) Then
                Else
                    LicGeg(30) = txtKantoornaam.Text
                    licBijwerken = True
                End If
                ' SchrijfLicentieGegevens runs at most once, however many fields changed.
                If licBijwerken = True Then
                    SchrijfLicentieGegevens()
                End If
                ' VervangDeelString puts the choice in position 31 of WG(40): "L" here, "W" in the
                ' employer branch. Load and Shown read it back the next time.
                If Mid$(WG(40), 31, 1) = "L" Then
                Else
                    WG(40) = VervangDeelString(WG(40), 31, "L")
                    WgBijwerken = True
                End If
            Else
                'inzender is werkgever
                If WG(7) = txtContPers.Text Then
                Else
                    WG(7) = txtContPers.Text
                    WgBijwerken = True
                End If
                If WG(8) = txtTelnr.Text Then
                Else
                    WG(8) = txtTelnr.Text
                    WgBijwerken = True
                End If
                If Mid$(WG(40), 31, 1) = "W" Then
                Else
                    WG(40) = VervangDeelString(WG(40), 31, "W")
                    WgBijwerken = True
                End If
            End If

            ' The employer record is written once if any employer field or the choice marker
            ' changed, in either branch.
            If WgBijwerken Then
                SchrijfWgStam()
            End If

            Fase = 3
            ' These checks run after the records above have been written. Only an empty or
            ' single-space contact person is rejected.
            If txtContPers.Text = "" Or txtContPers.Text = " " Then
                AllTheWay = False
                Dim xbody1 As String
                xbody1 = "Geef een contactpersoon op."
                MessageBox.Show(xbody1)
                Return
            End If
            Fase = 5
            Dim Pos As Integer
            ' position of "-" in telnr
            Pos = InStr(txtTelnr.Text, "-")
            If Pos > 0 Then
                Oude = Strings.Left(txtTelnr.Text, Pos - 1) _
                     + Strings.Right(txtTelnr.Text, Len(txtTelnr.Text) - Pos)
                txtTelnr.Text = Oude
            End If
            ' The minimum length of 10 is checked after the hyphen is removed. Because the length
            ' is at least 10, the Asc calls below never see an empty string.
            Fase = 4
            ' Controle op invullen telefoonnummer
            If Len(txtTelnr.Text) < 10 Then
                AllTheWay = False
                Dim xbody As String
                xbody = "Geef een telefoonnummer van minimaal 10 posities op (zonder -)."
                MessageBox.Show(xbody)
                Return
            Else
                Fout = 0
                ' The first character must be a digit (ASCII 48 to 57) or "+" (43), and every
                ' later character must be a digit. "+31201234567" passes; "020 1234567" fails on
                ' the space.
                If (Asc(Strings.Left(txtTelnr.Text, 1)) < 48 Or Asc(Strings.Left(txtTelnr.Text, 1)) > 57) AndAlso Asc(Strings.Left(txtTelnr.Text, 1)) <> 43 Then

                    Fout = 1
                End If
                For T = 2 To Len(txtTelnr.Text)
                    If Asc(Mid$(txtTelnr.Text, T, 1)) < 48 Or Asc(Mid$(txtTelnr.Text, T, 1)) > 57 Then
                        Fout = 1
                    End If
                Next

                If Fout = 1 Then
                    AllTheWay = False
                    Dim xbody As String
                    xbody = "Het telefoonnummer mag alleen cijfers bevatten. Het eerste teken mag ook + zijn."
                    MessageBox.Show(xbody)
                    Return
                End If
            End If

            Fase = 16
            xContPers = txtContPers.Text
            XKantoornaam = Trim(txtKantoornaam.Text)
            xTelnr = txtTelnr.Text
            ' A non-blank office name is padded to 10 characters. The contact person then gets the
            ' prefix "KC-" plus MebLBnrOud without dots and commas: with "0000.00.000.L.01" and
            ' contact "ABC" this gives "KC-000000000L01ABC".
            If XKantoornaam <> "" And XKantoornaam <> "          " Then
                XKantoornaam = Strings.Left(XKantoornaam + "          ", 10)
                Oude = MebLBnrOud.Text.Replace(".", "")
                Oude = Oude.Replace(",", "")
                xContPers = "KC-" & Oude & xContPers
            End If

            ' The limits of 35 and 14 characters apply after the prefix is added, so a long prefix
            ' shortens the name itself.
            If Len(xContPers) > 35 Then
                xContPers = Strings.Left(xContPers, 35)
            End If
            If Len(xTelnr) > 14 Then
                xTelnr = Strings.Left(xTelnr, 14)
            End If
            Fase = 20
            ' XmlDatTdAan is cleared first, so it stays empty when BeginXml returns early or
            ' catches an exception, and the empty value stops the OK action here.
            XmlDatTdAan = ""
            BeginXml()
            If XmlDatTdAan = "" Then
                AllTheWay = False
                Return
            End If

            Fase = 211

            Fase = 212
            ' With XMLBapi, the folder in LicGeg(18) is tested by changing into it. If that works,
            ' Xom keeps the stored path; otherwise Xom becomes "\". The previous current directory
            ' saved in XmlM0 is restored afterwards.
            If XMLBapi Then
                Dim XmlM0 As String
                XmlM0 = CurDir()
                Fout = 0
                Oude = LicGeg(18)
                ' The trailing backslash is added only for the test; Xom gets LicGeg(18)
                ' unchanged.
                If Strings.Right(Oude, 1) <> "\" Then Oude = Oude + "\"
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
                Fase = 213
                ChDir(XmlM0)
            Else
                Xom = "\"
            End If
            Fase = 212
            ' Without XMLBapi, Xom is always "\", so with XMLmaken LicGeg(19) is set to "\".
            If XMLBapi Then
                LicGeg(18) = Xom
            ElseIf XMLmaken Then
                LicGeg(19) = Xom
            End If

            Fase = 322
            ' The next form is shown before this one closes.
            Frm5Log3.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "PaSaLorraria - FrmAfzender - CmdOK_click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds XKenmerk from the shared prefix flags, WG(12) and the date. With JaarCorr, it also
    ''' builds XJaarCorrKenmerk in parallel from the corrected period. It fills XmlDatTdAan only if
    ''' every step before that succeeds.
    ''' </summary>
    Public Sub BeginXml()

        Try
            Dim XmlS As String
            Fase = 201
            If PAvoorQUAVATIX Then
                XKenmerk = "PA"
            Else
                XKenmerk = "LOGI"
            End If
            Fase = 202
            ' The number from WG(12), without dots, is left-padded with zeros to 12 characters:
            ' "12345678L01" becomes "012345678L01". A longer value is rejected unless LaSerie is
            ' set, in which case it is kept at full length.
            Oude = LBnrZonderPunten(WG(12))
            If Len(Oude) > 12 And Not LaSerie Then
                MessageBox.Show("Loonbelastingnummer is te lang")
                Return
            End If
            Do While Len(Oude) < 12
                Oude = "0" & Oude
            Loop
            ' Order of parts: prefix ("PA" or "LOGI"), the 12-character number, then
            ' UitvoerderKenmerk, plus WgNr outside the three named variants. After that, for
            ' PAvoorQUAVATIX: "00222", year, month, day, hour, minute, second. For the others:
            ' declaration year, period or "98", XOpslagVolgNr, then current year, month and day.
            XKenmerk = XKenmerk & Oude
            Fase = 203
            If PAvoorSELLETRA Or PAvoorCENTRIC Then
                XKenmerk = XKenmerk & UitvoerderKenmerk
            ElseIf PAvoorQUAVATIX Then
                XKenmerk = XKenmerk & UitvoerderKenmerk
            Else
                XKenmerk = XKenmerk & UitvoerderKenmerk & WgNr
            End If
            If PAvoorQUAVATIX Then
                XKenmerk = XKenmerk & "00222"
            End If
            Fase = 204
            If PAvoorQUAVATIX Then
                ' QUAVATIX uses the last two digits of the current year; the other variants use
                ' the last two characters of Jaar.
                XKenmerk = XKenmerk & DateTime.Now.Year.ToString.Substring(2)
            Else
                XKenmerk = XKenmerk & Strings.Right(Jaar, 2)
            End If
            If Not PAvoorQUAVATIX Then
                Fase = 204
                If JopBel Then
                    XKenmerk = XKenmerk & "98"
                Else
                    ' XJaarCorrKenmerk shares everything built so far but takes XmlAangTijdvakCorr
                    ' instead of XmlAangTijdvak. It then receives the same volgnummer, year, month
                    ' and day.
                    If JaarCorr Then
                        XJaarCorrKenmerk = XKenmerk & XmlAangTijdvakCorr
                    End If
                    XKenmerk = XKenmerk & XmlAangTijdvak
                End If
                Fase = 205
                XKenmerk = XKenmerk + XOpslagVolgNr
                If JaarCorr Then
                    XJaarCorrKenmerk = XJaarCorrKenmerk + XOpslagVolgNr
                End If
                Fase = 206
                Fase = 207
                ' If the year text is not 4 long, it becomes "20" plus its last two characters, or
                ' "200" plus a single character. If it is still wrong and LaSerie is not set, the
                ' method returns without a timestamp.
                Oude = Year(Now).ToString
                If Len(Oude) <> 4 Then
                    If Len(Oude) >= 2 Then
                        Oude = "20" & Strings.Right(Oude, 2)
                    Else
                        Oude = "200" & Oude
                    End If
                    If Len(Oude) <> 4 And Not LaSerie Then
                        MessageBox.Show("Jaar komt niet op 4 cijfers. Controleer uw windows-datuminstellingen.")
                        Return
                    End If
                End If
                XKenmerk = XKenmerk & Strings.Right(Oude, 2)
                If JaarCorr Then
                    XJaarCorrKenmerk = XJaarCorrKenmerk + Strings.Right(Oude, 2)
                End If
            End If
            Fase = 208
            ' Month and day are padded to two digits: 3 becomes "03".
            Oude = Month(Now).ToString
            If Val(Oude) < 10 Then
                Oude = "0" + Oude
            End If
            XKenmerk = XKenmerk & Oude
            If JaarCorr Then
                XJaarCorrKenmerk = XJaarCorrKenmerk + Oude
            End If
            Fase = 209
            Oude = Now.Day.ToString
            If Val(Oude) < 10 Then
                Oude = "0" + Oude
            End If
            XKenmerk = XKenmerk & Oude
            If JaarCorr Then
                XJaarCorrKenmerk = XJaarCorrKenmerk + Oude
            End If

            ' Only QUAVATIX appends hour, minute and second, each padded to two digits in the same
            ' way.
            If PAvoorQUAVATIX Then
                Oude = Hour(Now).ToString
                If Val(Oude) < 10 Then
                    Oude = "0" + Oude
                End If
                XKenmerk = XKenmerk & Oude
                Oude = Minute(Now).ToString
                If Val(Oude) < 10 Then
                    Oude = "0" + Oude
                End If

                XKenmerk = XKenmerk & Oude
                Oude = Second(Now).ToString
                If Val(Oude) < 10 Then
                    Oude = "0" + Oude
                End If
                XKenmerk = XKenmerk & Oude
            End If

            'XML maken

            XmlS = ""
            Dim XmlisXK As Integer
            XmlisXK = 0
            ' Adding 100 and keeping the right two characters pads each part to two digits: month
            ' 7 becomes 107 and then "07". The result has the form yyyy-MM-ddTHH:mm:ss.
            XmlS = Year(Now).ToString
            XmlS = XmlS + "-"
            XmlisXK = Month(Now) + 100
            XmlS = XmlS + Strings.Right(IntegerToString(XmlisXK), 2)
            XmlS = XmlS + "-"
            XmlisXK = Now.Day + 100
            XmlS = XmlS + Strings.Right(IntegerToString(XmlisXK), 2)
            XmlS = XmlS + "T"
            XmlisXK = TimeOfDay.Hour + 100
            XmlS = XmlS + Strings.Right(IntegerToString(XmlisXK), 2)
            XmlS = XmlS + ":"
            XmlisXK = TimeOfDay.Minute + 100
            XmlS = XmlS + Strings.Right(IntegerToString(XmlisXK), 2)
            XmlS = XmlS + ":"
            XmlisXK = TimeOfDay.Second + 100
            XmlS = XmlS + Strings.Right(IntegerToString(XmlisXK), 2)
            XmlDatTdAan = XmlS
        Catch ex As Exception
            ErModule = "PaSaLorraria - FrmAfzender - Sub BeginXml"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Calls SchrijfOpenModuleFix with False for the key "PensioenAangifte" plus the login name,
    ''' then ends the application.
    ''' </summary>
    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try
            SchrijfOpenModuleFix(False, "PensioenAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "PaSaLorraria - FrmAfzender - CmdX_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Errors from BringToFront and Refresh are ignored. Outside an automatic run, the radio button
    ''' is chosen from WG(40) here; with AllTheWay, Shown does this just before submitting.
    ''' </summary>
    Private Sub FrmAfzender_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Try
                Me.BringToFront()
                Me.Refresh()
            Catch
            End Try
            If AllTheWay Then
            Else
                If Mid$(WG(40), 31, 1) = "W" Then
                    OptInz0.Checked = True
                Else
                    OptInz1.Checked = True
                End If
            End If

        Catch ex As Exception
            ErModule = "PaSaLorraria - FrmAfzender - FormLoad"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' This and the handler below run on every change of Checked, whether a button is checked or
    ''' unchecked, and neither tests the new state.
    ''' </summary>
    Private Sub OptInz0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptInz0.CheckedChanged
        ' de inzender is de werkgever
        Try
            OptInz(0)
        Catch ex As Exception
            ErModule = "PaSaLorraria - FrmAfzender - OptInz0"
            ErPres()
        End Try
    End Sub

    Private Sub OptInz1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptInz1.CheckedChanged
        ' de inzender is de licentiehouder
        Try
            OptInz(1)
        Catch ex As Exception
            ErModule = "PaSaLorraria - FrmAfzender - OptInz1"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the fields for the chosen sender. With 0 (employer), they come from WG(7) and WG(8),
    ''' the office name is cleared, and MebLBnrOud gets a fixed placeholder. With 1 (licence
    ''' holder), they come from gebruiker when multiUser is "199959" and otherwise from LicGeg.
    ''' Phone numbers pass through TelNrTien.
    ''' </summary>
    Private Sub OptInz(ByVal Indeks As Integer)
        Try
            If Indeks = 0 Then
                ' inzender is werkgever

                txtContPers.Text = Trim(WG(7))
                txtTelnr.Text = TelNrTien(WG(8))
                txtKantoornaam.Text = ""
                MebLBnrOud.Text = "0000.00.000.L.01"
            Else
                ' inzender is licentiehouder

                If instellingen.multiUser = "199959" Then
                    txtContPers.Text = gebruiker.naamInLoonAangifte
                    txtTelnr.Text = TelNrTien(gebruiker.telInLoonAangifte)
                Else
                    txtContPers.Text = LicGeg(3)
                    txtTelnr.Text = TelNrTien(LicGeg(4))
                End If
                ' A blank office name becomes ten spaces here. cmdOK_Click trims it back to "", so
                ' no "KC-" prefix is added.
                txtKantoornaam.Text = Strings.Left(Trim(LicGeg(30)) + "          ", 10)
                MebLBnrOud.Text = LicGeg(11)


            End If
        Catch ex As Exception
            ErModule = "PaSaLorraria - FrmAfzender - OptInz"
            ErPres()
        End Try
    End Sub

    Private Sub MebLBnr_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles MebLBnrOud.Enter
        Try
            ' BeginInvoke defers SelectAll until focus handling has finished, so the whole text
            ' ends up selected; errors here are cleared and ignored.
            Me.BeginInvoke(New Action(Sub()
                                          MebLBnrOud.SelectAll()
                                      End Sub))
        Catch
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Checks the first 11 characters, such as "0000.00.000" from "0000.00.000.L.01", through
    ''' PuntenWeg, SofiLeeg and sofiCheck, which sets Fout. On failure, focus returns to the field
    ''' with all text selected.
    ''' </summary>
    Private Sub MebLBnr_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MebLBnrOud.LostFocus
        Try
            Fout = 0
            Dim sofiP As String
            sofiP = Strings.Left(MebLBnrOud.Text, 11)
            sofiP = PuntenWeg(sofiP)
            sofiP = SofiLeeg(sofiP)
            sofiCheck(sofiP)
            If Fout <> 0 Then
                MessKop = "Controle"
                MessBody = "Controle op sofinummer faalt. Voer een bestaand nummer in of 0000.00.000.L.00 "
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                MebLBnrOud.Focus()
                MebLBnrOud.SelectionStart = 0
                MebLBnrOud.SelectionLength = MebLBnrOud.Text.Length
            End If
        Catch ex As Exception
            ErModule = "PaSaLorraria - FrmAfzender - MebLbnr_Lostfocus"
            ErPres()
        End Try
    End Sub

    Private Sub txtContPers_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtContPers.Enter
                Try
                    Me.BeginInvoke(New Action(Sub()
                                                  txtContPers.SelectAll()
                                              End Sub))
                Catch ex As Exception
                    ErModule = "PaSaLorraria - FrmAfzender - txtContPers_Enter"
                    ErPres()
                End Try
    End Sub

    Private Sub txtTelnr_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtTelnr.Enter
                Try
                    Me.BeginInvoke(New Action(Sub()
                                                  txtTelnr.SelectAll()
                                              End Sub))
                Catch ex As Exception
                    ErModule = "PaSaLorraria - FrmAfzender - txtTelnr_Enter"
                    ErPres()
                End Try
    End Sub

    Private Sub txtKantoornaam_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtKantoornaam.Enter
                Try
                    Me.BeginInvoke(New Action(Sub()
                                                  txtKantoornaam.SelectAll()
                                              End Sub))
                Catch ex As Exception
                    ErModule = "PaSaLorraria - FrmAfzender - txtKantoornaam_Enter"
                    ErPres()
                End Try
    End Sub

    ''' <summary>
    ''' Resets Fase and ErBnaam and returns to Frm0WgKies.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Fase = 0
            ErBnaam = ""
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "PaSaLorraria - FrmAfzender - Button1_Click"
            ErPres()
        End Try
    End Sub
    Private Sub MebLbnr_Enter1(ByVal sender As Object, ByVal e As EventArgs) Handles MebLbnr.Enter
        Try
            Me.BeginInvoke(New Action(Sub()
                                          MebLbnr.SelectAll()
                                      End Sub))
        Catch ex As Exception
            ErModule = "PaSaLorraria - FrmAfzender - txtmebLbnr_Enter"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the MebLBnrOud check, exactly "0000.00.000.L.00" skips validation, and on failure
    ''' focus returns without selecting the text.
    ''' </summary>
    Private Sub MebLbnr_LostFocus1(ByVal sender As Object, ByVal e As EventArgs) Handles MebLbnr.LostFocus
        Try
            Fout = 0
            Dim sofiP As String
            If MebLbnr.Text = "0000.00.000.L.00" Then
                Return
            End If
            sofiP = Strings.Left(MebLbnr.Text, 11)
            sofiP = PuntenWeg(sofiP)
            sofiP = SofiLeeg(sofiP)
            sofiCheck(sofiP)
            If Fout <> 0 Then
                MessKop = "Controle"
                MessBody = "Controle op sofinummer faalt. Voer een bestaand nummer in of 0000.00.000.L.00 "
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                MebLbnr.Focus()
            End If
        Catch ex As Exception
            ErModule = "PaSaLorraria - FrmAfzender - MebLbnr_Lostfocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' With JopBel, OK runs at once using whatever Load filled in. With AllTheWay, the sender is
    ''' chosen from WG(40) and OK runs; a failed check there clears AllTheWay and leaves the form
    ''' open. Otherwise the title shows Jaar and WgNaam.
    ''' </summary>
    Private Sub Frm4Afzender_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try

            ' verder voor PAvoorJopBel

            If JopBel Then
                cmdOK_Click(sender, e)
            ElseIf AllTheWay Then
                ' bepaal werkgever of licentiehouder
                If Mid$(WG(40), 31, 1) = "W" Then
                    OptInz0.Checked = True
                Else
                    OptInz1.Checked = True
                End If
                cmdOK_Click(sender, e)
            Else
                'tekst
                Me.Text = "Inzender Pensioenaangifte " + Jaar + "  " + WgNaam
            End If

        Catch ex As Exception
            ErModule = "PaSaLorraria - FrmAfzender - Form_Shown"
            ErPres()
        End Try
    End Sub
End Class
