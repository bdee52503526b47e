' Collects the sender details for a Renlavio submission and prepares the file identifier that
' later steps use. On load it works out the sequence number and sets the allowed length of the
' relation number by sector. It then picks either employer mode or license-holder mode from
' character 31 of WG(40). The two radio buttons fill the contact, phone and relation-number fields
' either from the employer record WG or from the license data LicGeg. cmdOK_Click checks the
' input, writes back changed employer and license data, calls BeginXml, picks the output folder,
' then opens Frm5Log3 and closes this form. When JopBel or AllTheWay is set, the Shown event runs
' cmdOK_Click without any user input.
Imports System.Windows.Forms
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm4Afzender
    ''' <summary>
    ''' Allowed length of the relation number; Load sets it to 8, or to 7 for sector 018.
    ''' </summary>
    Dim LengteVeldRelatienr As Integer = 7
    Dim LengteFoutmelding As String = ""

    Private Sub FrmAfzender_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Try
                BringToFront()
            Catch ex As Exception


            End Try
            Text = "Inzender" & "  " & Jaar & "  " & WgNaam
            Call BepaalRenlavioVolgnummer()
            lblContPers.Visible = False
            txtContPers.Visible = False
            lblTelnr.Visible = False
            txtTelnr.Visible = False

            ' Sector 018 expects 7 digits and the others expect 8, but cmdOK_Click accepts 7
            ' digits in every sector.
            LengteVeldRelatienr = 8
            LengteFoutmelding = "Formaat relatienummer moet zijn: 12345678"
            If SectorID = "018" Then
                LengteVeldRelatienr = 7
                LengteFoutmelding = "Formaat relatienummer moet zijn: 1234567"
            End If

            txtVolgnr.Visible = True
            lblVolgnr.Visible = True
            txtVolgnr.Text = RenlavioVolgInXml
            txtWgAansluitnr.Visible = True
            lblWgAanslNr.Visible = True

            ' Padding with 31 spaces makes Substring(30, 1) safe even when WG(40) is empty or
            ' short. A "W" at position 31 means the employer is the sender. Setting Checked raises
            ' CheckedChanged when the state changes, and that runs OptInz to fill the fields.
            If (WG(40) & Space(31)).Substring(30, 1) = "W" Then
                OptInz0.Checked = True
            Else
                OptInz1.Checked = True
            End If

            LeesLicentieGegevens()
            ' Shown in the field and copied to the global wgAansluitnummer, which the LostFocus
            ' handler keeps up to date later.
            txtWgAansluitnr.Text = WG(13)
            wgAansluitnummer = WG(13)

        Catch ex As Exception
            ErModule = "APGdn - FrmAfzender - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub FrmAfzender_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

    End Sub


    Private Sub Frm4Afzender_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try

            ' In either automatic mode the form confirms itself as soon as it is shown, using the
            ' values Load filled in.
            If JopBel = True Then
                Call cmdOK_Click(sender, e)
            Else

                If AllTheWay = True Then
                    Call cmdOK_Click(sender, e)
                End If
            End If

        Catch ex As Exception
            ErModule = "APGdn - FrmAfzender - Form_Shown"
            ErPres()

        End Try
    End Sub

    Private Sub FrmAfzander_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""
        Try

            ' F1 and F2 both open helplink through the shell and stop the key from reaching the
            ' focused control.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Diagnostics.Process.Start(helplink)
                e.SuppressKeyPress = True
            End If

        Catch ex As Exception

            ErModule = "APGdn - FrmAfzender - Form_KeyDown"
            ErPres()
        End Try
    End Sub


    'regels relatienummer: licentiehouder xxxxxxx
    'regel wgAansluitnummer : xxxx.00.000.w.00
    'regel contactpersoon en telefoonnummer: indien licentiehouder.
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Both flags start False, so SchrijfWgStam and SchrijfLicentieGegevens run only when a
        ' value really changed.
        Dim WgStamGewijzigd As Boolean
        Dim LicphoGewijzigd As Boolean
        Try

            Fase = 2

            ' Only texts longer than 9 characters are checked. If the last 9 characters are only
            ' zeros and spaces, for example "0030000000000000", the member number counts as not
            ' filled in.
            If txtWgAansluitnr.Text.Length > 9 Then
                If txtWgAansluitnr.Text.Substring(txtWgAansluitnr.Text.Length - 9).Replace("0", "").Trim = "" Then
                    MessageBox.Show("Ledennummer moet ingevuld zijn. Begint met bouw=003 of schoonmaak=018 of afbouw=057. ", "RENLAVIO", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Sub
                End If
            End If
            ' Rejects an empty value, a single space, and "0000000". AllTheWay is cleared so an
            ' automatic run stops here and waits for the user.
            If txtRenlavioRelatienr.Text = "" Or txtRenlavioRelatienr.Text = " " Or txtRenlavioRelatienr.Text = "0000000" Then
                AllTheWay = False
                MessageBox.Show("Geef het relatienummer op.")
                Exit Sub
            End If
            Fase = 217
            If WG(13) <> txtWgAansluitnr.Text Then
                WG(13) = txtWgAansluitnr.Text
                WgStamGewijzigd = True
            End If
            Fase = 3
            ' License-holder mode. With multiUser "199959" the contact fields come from the user
            ' profile (see OptInz), so they are not written back to LicGeg.
            If OptInz1.Checked = True Then
                If instellingen.multiUser <> "199959" Then
                    If txtContPers.Text <> LicGeg(3) Or txtTelnr.Text <> LicGeg(4) Or txtRenlavioRelatienr.Text <> LicGeg(24) Then
                        LicGeg(3) = txtContPers.Text
                        LicGeg(4) = txtTelnr.Text
                        LicGeg(24) = txtRenlavioRelatienr.Text
                        LicphoGewijzigd = True
                    End If
                End If


                If LicphoGewijzigd = True Then
                    SchrijfLicentieGegevens()
                End If
                ' Mid is 1-based, so position 31 here is the same character Load reads with
                ' Substring(30, 1). "L" records license-holder mode.
                If Mid(WG(40), 31, 1) <> "L" Then
                    WG(40) = VervangDeelString(WG(40), 31, "L")
                    WgStamGewijzigd = True
                End If
            Else
                Fase = 13
                If WG(13) <> txtWgAansluitnr.Text And txtWgAansluitnr.Text.Trim <> "" Then
                    Fase = 15
                    If WG(13).Substring(0, 3) = "018" Or WG(13).Substring(0, 3) = "003" Then
                        If WG(13).Length = 16 Then
                            WG(13) = txtWgAansluitnr.Text
                            WgStamGewijzigd = True
                        End If
                    End If
                End If

                Fase = 16
                ' Applies only when the relation number has 7 characters and WG(33) has at least
                ' 9. Characters 3–9 of WG(33) are replaced and the first two are kept. For
                ' example, "AB1234567" with input "7654321" becomes "AB7654321", and anything
                ' after position 9 is dropped.
                If txtRenlavioRelatienr.Text.Length = 7 And WG(33).Length >= 9 Then
                    Fase = 19
                    If WG(33).Substring(2, 7) <> txtRenlavioRelatienr.Text Then
                        WG(33) = WG(33).Substring(0, 2) + txtRenlavioRelatienr.Text
                        WgStamGewijzigd = True
                    End If
                End If
                If Mid(WG(40), 31, 1) <> "W" Then
                    WG(40) = VervangDeelString(WG(40), 31, "W")
                    WgStamGewijzigd = True
                End If
            End If

            ' Pads WG(40) with "0" to at least 35 characters before it is stored.
            While WG(40).Length < 35
                WG(40) &= "0"
            End While

            Fase = 31
            If WgStamGewijzigd = True Then
                SchrijfWgStam()
            End If

            xContPers = txtContPers.Text
            xTelnr = txtTelnr.Text
            ' Cuts the contact name to 35 characters and the phone number to 25.
            If Len(xContPers) > 35 Then
                xContPers = Strings.Left(xContPers, 35)
            End If
            If Len(xTelnr) > 25 Then
                xTelnr = Strings.Left(xTelnr, 25)
            End If

#Region "Regels relatienummer"
            Fase = 300

            Fase = 304
            Fase = 317
            xRenlavioRelatie = txtRenlavioRelatienr.Text.ToUpper
            ' A 7-character value always passes. An 8-character value passes only when
            ' LengteVeldRelatienr is 8, which means outside sector 018. For example, "123456"
            ' fails and shows LengteFoutmelding.
            If xRenlavioRelatie.Length <> LengteVeldRelatienr Then
                If xRenlavioRelatie.Length <> 7 Then
                    AllTheWay = False
                    MessageBox.Show(LengteFoutmelding)
                    Exit Sub
                End If
            End If
            Fase = 318

#End Region

            Fase = 319
            ' A sequence number the user edited is taken only if it has exactly 4 characters.
            ' Otherwise the value computed on load stays.
            If txtVolgnr.Text.Length = 4 And txtVolgnr.Text <> RenlavioVolgInXml Then
                RenlavioVolgInXml = txtVolgnr.Text
            End If

            Fase = 320
            ' BeginXml reads xRenlavioRelatie and RenlavioVolgInXml, so it must run after both are set
            ' above.
            Call BeginXml()

            Fase = 1211

            Fase = 1212

            ' Tests whether the folder in LicGeg(18) exists by changing into it. Xom becomes that
            ' folder, or "\" if the change fails or XMLBapi is off.
            If XMLBapi = True Then
                Dim HuidigeDir As String = CurDir()
                Fout = 0
                Oude = LicGeg(18)
                If Strings.Right(Oude, 1) <> "\" Then Oude &= "\"
                Fase = 21001
                Try
                    ChDir(Oude)

                Catch
                    Fout = 1
                End Try
                If Fout = 0 Then
                    Xom = LicGeg(18)
                Else
                    Xom = "\"
                End If
                Fase = 1213
                ' Restores the working directory saved before the test, so the check leaves no
                ' side effect.
                ChDir(HuidigeDir)
            Else
                Xom = "\"
            End If

            Fase = 1212
            ' The chosen folder is stored in LicGeg(18) for the XMLBapi route, or in LicGeg(19)
            ' when XMLmaken is set.
            If XMLBapi = True Then
                LicGeg(18) = Xom
            Else
                If XMLmaken = True Then
                    LicGeg(19) = Xom
                End If
            End If

            Fase = 1322
            Frm5Log3.Show()
            Me.Close()

        Catch ex As Exception

            ErModule = "APGdn - FrmAfzender - CmdOK_click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Makes the next sequence number for the current period: the stored count for the period plus
    ''' 1, padded to 4 digits. For example, 7 becomes "0008". If no count above 0 is stored, it
    ''' falls back to WgNr followed by "0".
    ''' </summary>
    Sub BepaalRenlavioVolgnummer()
        Try
            Dim Itv As Integer = ConvertToInt32(TijdvakcodeDezeAangifte)

            If RenlavioVolgnr(Itv) > 0 Then
                RenlavioVolgInXml = (RenlavioVolgnr(Itv) + 1).ToString
                Do While RenlavioVolgInXml.Length < 4
                    RenlavioVolgInXml = "0" + RenlavioVolgInXml
                Loop
            Else
                RenlavioVolgInXml = WgNr + "0"

            End If
        Catch ex As Exception
            ErModule = "APGdn - FrmAfzender - Sub BepaalRenlavioVolgnummer"
            ErPres()


        End Try

    End Sub
    '    XKenmerk = sbc.M+ XRenlavioRelatienr+"."+ XJaarMaand+"."+ XMpaymll zonder renlavio-volgnr .xlh
    '    Volgnr in bestandsnaam is 4 cijfers. Deze wordt wel in XMLEinde Opgeslagen, in revisieschema 4 posities voorloopnullen
    Sub BeginXml()
        ' Builds the timestamp XmlTijdstip and the identifier XKenmerk from the relation number
        ' and one read of the clock, so both use the same moment.
        Try
            Dim yKenmerk As String = ""
            Dim Xp As String = "sbc."

            Dim MaandDag As Integer = 0
            Dim Nu As Date = Now

            yKenmerk &= Xp & "M" & xRenlavioRelatie & "."
            ' The date and time parts come from one read of the clock.
            X = Year(Nu).ToString
            'yKenmerk/X Jaar
            yKenmerk &= X
            X &= "-"
            ' Adding 100 and keeping the right two digits pads with a zero. For example, month 3
            ' gives 103, which becomes "03". Day, hour, minute and second use the same method.
            MaandDag = Month(Nu) + 100
            'X Jaar/Maand
            X &= Strings.Right(IntegerToString(MaandDag), 2)
            X &= "-"
            'yKenmerk Jaar/Maand
            yKenmerk &= Strings.Right(IntegerToString(MaandDag), 2)
            MaandDag = Nu.Day + 100
            X &= Strings.Right(IntegerToString(MaandDag), 2)
            yKenmerk &= Strings.Right(IntegerToString(MaandDag), 2) & "."
            X &= "T"

            'tijd
            MaandDag = Nu.Hour + 100
            X &= Strings.Right(IntegerToString(MaandDag), 2)
            X &= ":"
            yKenmerk &= Strings.Right(IntegerToString(MaandDag), 2) & "."
            MaandDag = Nu.Minute + 100
            X &= Strings.Right(IntegerToString(MaandDag), 2)
            X &= ":"
            yKenmerk &= Strings.Right(IntegerToString(MaandDag), 2) & "."
            MaandDag = Nu.Second + 100
            X &= Strings.Right(IntegerToString(MaandDag), 2)

            yKenmerk &= Strings.Right(IntegerToString(MaandDag), 2) & "."

            ' XmlTijdstip has the form yyyy-MM-ddTHH:mm:ss. XKenmerk joins "sbc.M", the relation
            ' number, yyyyMMdd, the hour, minute and second separated by dots, WgNr, and the
            ' tagged parts J (year from its third digit on), P (period), V, A (sequence number)
            ' and L (WG(12) without dots), and ends with ".xlh".
            XmlTijdstip = X
            'kenmerk mag niet het haakje bevatten.  
            XKenmerk = (yKenmerk & WgNr + "J" & ditJaar.ToString.Substring(2) + "P" + TijdvakcodeDezeAangifte + "V" + XOpslagVolgNr + "A" + RenlavioVolgInXml + "L" + WG(12).Replace(".", "") + ".xlh")
        Catch ex As Exception
            ErModule = "APGdn - FrmAfzender - Sub BeginXml"
            ErPres()

        End Try

    End Sub
    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click

        Try
            ' Calls SchrijfOpenModuleFix with False and the key "RENLAVIO" plus the login name
            ' before the application quits.
            SchrijfOpenModuleFix(False, "RENLAVIO" & gebruiker.loginNaam)
            QuitApplication()


        Catch ex As Exception
            ErModule = "APGdn - FrmAfzender - CmdX_Click"
            ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' CheckedChanged fires both when this button gets its check and when it loses it.
    ''' </summary>
    Private Sub OptInz0_CheckedChanged(sender As Object, e As EventArgs) Handles OptInz0.CheckedChanged
        Try
            OptInz(0)

        Catch ex As Exception
            ErModule = "APGdn - FrmAfzender - OptInz0"
            ErPres()


        End Try
    End Sub
    Private Sub OptInz1_CheckedChanged(sender As Object, e As EventArgs) Handles OptInz1.CheckedChanged
        Try
            OptInz(1)

        Catch ex As Exception
            ErModule = "APGdn - FrmAfzender - OptInz1"
            ErPres()


        End Try
    End Sub
    ''' <summary>
    ''' Index 0 fills the fields from the employer record WG. Index 1 fills them from the user
    ''' profile (multiUser "199959") or from LicGeg, and always takes the relation number from
    ''' LicGeg(24).
    ''' </summary>
    Private Sub OptInz(Indeks As Integer)
        Try

            If Indeks = 0 Then
                Fase = 41
                txtContPers.Text = Trim(WG(7))
                txtTelnr.Text = TelNrTien(WG(8))
                Fase = 42
                ' Pads with nine zeros and keeps the right 7 characters. For example, "AB1234567"
                ' gives "1234567" and "12" gives "0000012".
                txtRenlavioRelatienr.Text = Strings.Right("000000000" + WG(33), 7)
                xRenlavioLeverancier = WG(1).Trim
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
                txtRenlavioRelatienr.Text = LicGeg(24)
                xRenlavioLeverancier = instellingen.naamKantoor.Trim

            End If

        Catch ex As Exception
            ErModule = "APGdn - FrmAfzender - OptInz"
            ErPres()
        End Try

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Returns to the employer selection form without saving anything on this form.
            Frm0WgKies.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "APGdn - FrmAfzender - Button1_Click"
            ErPres()

        End Try
    End Sub


    Private Sub txtWgAansluitnr_Enter(sender As Object, e As EventArgs) Handles txtWgAansluitnr.Enter
        Try
            ' door gebruik van begininvoke is de selectie niet kapot
            Me.BeginInvoke(Sub()
                               txtWgAansluitnr.SelectAll()

                           End Sub)

        Catch ex As Exception
            ErModule = "APGdn - FrmAfzender - txtWgAansluitnr_Enter"
            ErPres()

        End Try
    End Sub

    Private Sub txtWgAansluitnr_LostFocus(sender As Object, e As EventArgs) Handles txtWgAansluitnr.LostFocus
        Try
            ' Keeps the global wgAansluitnummer in step with the field each time it loses focus,
            ' before cmdOK_Click runs.
            wgAansluitnummer = txtWgAansluitnr.Text
        Catch ex As Exception
            ErModule = "APGdn - FrmAfzender - txtWgAansluitnr_LostFocus"
            ErPres()

        End Try
    End Sub

    Private Sub txtWgAansluitnr_TextChanged(sender As Object, e As EventArgs) Handles txtWgAansluitnr.TextChanged

    End Sub

    Private Sub MtbVolgnr_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs)

    End Sub


    Private Sub txtRenlavioRelatienr_TextChanged(sender As Object, e As EventArgs) Handles txtRenlavioRelatienr.TextChanged

    End Sub

End Class
