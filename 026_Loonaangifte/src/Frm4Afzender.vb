' Collects the sender details for the wage tax return (contact person, phone number, office name
' and a number field) and saves them either with the employer (WG) data or with the licence
' (LicGeg) data, depending on which option button is checked. Choosing an option fills the fields
' through OptInz, and the choice itself is kept as character 22 of WG(40), "W" or "L". The OK
' handler then validates the input, builds the return's reference string in BeginXml, sets the
' output folder and opens Frm5Log3. When AllTheWay is set, the Shown handler runs these steps
' without user input, and any failed check clears AllTheWay so the form stays open.
Option Strict Off
Option Explicit On

Imports SelnoDor.GeneralFunctions
Public Class Frm4Afzender

    Private AfzActGedaan As Boolean
    Private Sub FrmAfzender_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub
    Private Sub AfzActief()
        Try
            Fase = 0
            ErBnaam = ""
            Exit Sub
        Catch ErrorExc As Exception
            ErModule = "LA(dn) - FrmAfzender - Sub AfzActief"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Enter is turned into a Tab so the user moves from field to field; SuppressKeyPress stops the
    ''' Enter from also reaching the focused control. F1 and F2 both open the help link.
    ''' </summary>
    Private Sub FrmAfzander_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, Helplink)
            End If
        Catch ErrorExc As Exception
            ErModule = "LA(dn) - FrmAfzender - Form_KeyDown"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Stores the entered values first, then validates them, builds the reference and picks the
    ''' folder. Every rejection clears AllTheWay and returns before the form closes.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdOK.Click
        Dim LastSpa As Integer
        Dim HuidMapijn As String
        Dim schrijfWgStamNodig As Boolean
        Dim schrijflisCg As Boolean
        Try
            Fase = 2
            ' haal naam en telnr uit liscenties; alleen lhold
            If OptInz1.Checked Then
                ' With this multiUser value, contact and phone come from the logged-in user (see
                ' OptInz), so they are not copied back into the licence data.
                If instellingen.multiUser <> "199959" Then
                    If txtContPers.Text <> LicGeg(3) Or txtTelnr.Text <> LicGeg(4) Then
                        LicGeg(3) = txtContPers.Text
                        LicGeg(4) = txtTelnr.Text
                        LicGeg(11) = MebLbNr.Text
                        schrijflisCg = True
                    End If
                End If
                If txtKantoornaam.Text <> LicGeg(30) Then
                    LicGeg(30) = txtKantoornaam.Text
                    schrijflisCg = True
                End If
                ' The licence data is written at most once, and only when a field actually
                ' changed.
                If schrijflisCg Then SchrijfLicentieGegevens()
                ' Character 22 of WG(40) remembers the chosen option, so the next Load or Shown
                ' selects the same button again.
                If Mid$(WG(40), 22, 1) <> "L" Then
                    WG(40) = VervangDeelString(WG(40), 22, "L")
                    schrijfWgStamNodig = True
                End If
            Else
                If WG(7) <> txtContPers.Text Then
                    WG(7) = txtContPers.Text
                    schrijfWgStamNodig = True
                End If
                If WG(8) <> txtTelnr.Text Then
                    WG(8) = txtTelnr.Text
                    schrijfWgStamNodig = True
                End If
                If Mid$(WG(40), 22, 1) <> "W" Then
                    WG(40) = VervangDeelString(WG(40), 22, "W")
                    schrijfWgStamNodig = True
                End If
            End If

            ' Both branches only set a flag, so the employer record is written once at most. This
            ' happens before the checks below, so a value that is then rejected has already been
            ' stored.
            If schrijfWgStamNodig Then SchrijfWgStam()
            ' er wordt nu een kantoor aangewezen; in die tabel vinden we ook de telefoon. En de produktmak in lic
            Fase = 3
            If txtContPers.Text = "" Or txtContPers.Text = " " Then
                AllTheWay = False
                MessageBox.Show("Geef een contactpersoon op.")
                Exit Sub
            End If
            Fase = 5
            ' Only the first dash is removed. For example, "06-12345678" has InStr 3, so Left
            ' gives "06" and Right gives the last 8 characters, which makes "0612345678".
            LastSpa = InStr(txtTelnr.Text, "-")
            If LastSpa > 0 Then
                Oude = Strings.Left(txtTelnr.Text, LastSpa - 1) & Strings.Right(txtTelnr.Text, Len(txtTelnr.Text) - LastSpa)
                txtTelnr.Text = Oude
            End If
            Fase = 4
            ' The length is checked after the dash is removed, so "06-1234567" becomes 9
            ' characters and is rejected.
            If Len(txtTelnr.Text) < 10 Then
                AllTheWay = False
                MessageBox.Show("Geef een telefoonnummer van minimaal 10 posities op (zonder -).")
                Exit Sub
            End If
            Fout = 0
            ' The first character may be a digit (ASCII 48–57) or "+" (43). Every later character
            ' must be a digit, so "+31612345678" passes but "0612 345678" fails because of the
            ' space.
            If (Asc(Strings.Left(txtTelnr.Text, 1)) < 48 Or Asc(Strings.Left(txtTelnr.Text, 1)) > 57) AndAlso Asc(Strings.Left(txtTelnr.Text, 1)) <> 43 Then
                Fout = 1
            End If
            For LastSpa = 2 To Len(txtTelnr.Text)
                If Asc(Mid$(txtTelnr.Text, LastSpa, 1)) < 48 Or Asc(Mid$(txtTelnr.Text, LastSpa, 1)) > 57 Then
                    Fout = 1
                End If
            Next LastSpa
            If Fout = 1 Then
                AllTheWay = False
                MessageBox.Show("Het telefoonnummer mag alleen cijfers bevatten. Het eerste teken mag ook + zijn.")
                Exit Sub
            End If

            Fase = 16
            XContPers = txtContPers.Text
            XKantoornaam = Trim(txtKantoornaam.Text)
            XTelnr = txtTelnr.Text
            ' With an office name, the name is padded to exactly 10 characters and the contact
            ' becomes "KC-", then the number field without dots, then the name.
            If XKantoornaam <> "" And XKantoornaam <> "          " Then
                XKantoornaam = Strings.Left(XKantoornaam & "          ", 10)
                XContPers = "KC-" & PuntenWeg(MebLbNr.Text) & XContPers
            End If
            ' The contact is cut to 35 characters and the phone number to 14, after the prefix is
            ' added, so a long prefix leaves less room for the name.
            If Len(XContPers) > 35 Then XContPers = Strings.Left(XContPers, 35)
            If Len(XTelnr) > 14 Then XTelnr = Strings.Left(XTelnr, 14)
            Fase = 20
            BeginXml()
            ' BeginXml stops after "LOGI" when the wage-tax number is too long.
            If XKenmerk = "LOGI" Then
                AllTheWay = False
                Exit Sub
            End If
            Fase = 211
            Fase = 212
            'directory vaststellen
            'eerst controleren juiste directory van wegschrijven
            If XMLBapi Then
                HuidMapijn = CurDir()

                Fout = 0
                Oude = LicGeg(18) 'liclha
                If Strings.Right(Oude, 1) <> "\" Then Oude = Oude & "\"
                Fase = 21001
                Try
                    ChDir(Oude)
                    Xom = Oude
                Catch
                    Xom = ""
                End Try
                Fase = 213
                ChDir(HuidMapijn)
            Else
                Xom = "\"
            End If
            Fase = 212
            ' The chosen folder goes into LicGeg(18) or LicGeg(19) depending on the exchange
            ' method. If neither flag is set, nothing is stored.
            If XMLBapi Then 'uitwisseling m Belastingdienst; nieuwe methode; ervan uitgaande dat directory bestaat
                LicGeg(18) = Xom 'liclha
            ElseIf XMLmaken Then 'oude methode vanaf 29-8-2007
                LicGeg(19) = Xom 'liclha
            End If
            Fase = 322
            ' Frm5Log3 is shown before this form closes, so the next step is already open.
            Frm5Log3.Show()
            Me.Close()
        Catch ErrorExc As Exception
            If Fase = 21001 Then
                Fout = 1
                Err.Clear()
            End If
            ErModule = "LA(dn) - FrmAfzender - CmdOK_click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Builds XKenmerk by appending fields in order: "LOGI", the 12-digit number, "LA", the last
    ''' two digits of Jaar, "98" or the period, XOpslagVolgNr, then yy, mm and dd from today.
    ''' XJaarCorrKenmerk gets the same parts, but with the correction period.
    ''' </summary>
    Sub BeginXml()
        Try
            Fase = 201
            XKenmerk = "LOGI" 'vast
            Fase = 202
            Oude = LBnrZonderPunten(WG(12)) 'beafd loonbelastingnummer
            ' When LaSerie is set, the length message is skipped and the number is used at its
            ' full length.
            If Len(Oude) > 12 And Not LaSerie Then
                MessageBox.Show("Loonbelastingnummer is te lang")
                Exit Sub
            End If
            ' Left-pads with zeros to 12 characters, so a 9-character number gets three leading
            ' zeros. A longer number is not shortened.
            Do Until Len(Oude) >= 12
                Oude = "0" & Oude
            Loop
            XKenmerk = XKenmerk & Oude
            Fase = 203
            XKenmerk = XKenmerk & "LA"
            Fase = 204
            XKenmerk = XKenmerk & Strings.Right(Jaar, 2)
            Fase = 204
            ' When JopBel is set, "98" takes the place of the period code, and XJaarCorrKenmerk is
            ' not started at all.
            If JopBel Then
                XKenmerk = XKenmerk & "98"
            Else
                ' The correction reference copies XKenmerk before the regular period is appended,
                ' then adds the correction period instead.
                If JaarCorr Then XJaarCorrKenmerk = XKenmerk & XmlAangTijdvakCorr
                XKenmerk = XKenmerk & XmlAangTijdvak 'kantoor of wp
            End If
            Fase = 205
            XKenmerk = XKenmerk & XOpslagVolgNr 'volgnr
            If JaarCorr Then
                XJaarCorrKenmerk = XJaarCorrKenmerk & XOpslagVolgNr
            End If
            Fase = 206
            Fase = 207
            Oude = Year(Now).ToString
            ' Turns a year string that is not 4 characters into one. For example, "999" becomes
            ' "2099" and "5" becomes "2005". Only the last two digits are used below.
            If Len(Oude) <> 4 Then
                If Len(Oude) >= 2 Then
                    Oude = "20" & (Strings.Right(Oude, 2))
                Else
                    Oude = "200" & (Oude)
                End If
                If Len(Oude) <> 4 And Not LaSerie Then
                    MessageBox.Show("Jaar komt niet op 4 cijfers. Controleer uw windows-datuminstellingen.")
                    Exit Sub
                End If
            End If
            XKenmerk = XKenmerk & Strings.Right(Oude, 2)
            If JaarCorr Then
                XJaarCorrKenmerk = XJaarCorrKenmerk & Strings.Right(Oude, 2)
            End If
            Fase = 208
            Oude = Month(Now).ToString
            ' Month and day are zero-padded to two digits, so March gives "03" and the 7th gives
            ' "07".
            If Val(Oude) < 10 Then Oude = "0" & Oude
            XKenmerk = XKenmerk & Oude
            If JaarCorr Then
                XJaarCorrKenmerk = XJaarCorrKenmerk & Oude
            End If


            Fase = 209
            Oude = Now.Day.ToString
            If Val(Oude) < 10 Then Oude = "0" & Oude
            XKenmerk = XKenmerk & Oude
            If JaarCorr Then
                XJaarCorrKenmerk = XJaarCorrKenmerk & Oude
            End If
        Catch ErrorExc As Exception
            ErModule = "LA(dn) - FrmAfzender - Sub BeginXml"
            ErPres()
        End Try
    End Sub
    Private Sub cmdX_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdX.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Passes False and a key made from "LoonAangifte" and the login name before quitting
            ' the application.
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch ErrorExc As Exception
            ErModule = "LA(dn) - FrmAfzender - CmdX_Click"
            ErPres()
        End Try

    End Sub

    Private Sub FrmAfzender_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Try
                Me.BringToFront()
            Catch
            End Try
            ' Checking a button fires its CheckedChanged, which fills the fields through OptInz.
            ' In automatic mode this is left to the Shown handler.
            If Not AllTheWay Then
                If Mid$(WG(40), 22, 1) = "W" Then
                    OptInz0.Checked = True
                Else
                    OptInz1.Checked = True
                End If
            End If
        Catch ErrorExc As Exception
            ErModule = "LA(dn) - FrmAfzender - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub OptInz0_CheckedChanged(sender As Object, e As EventArgs) Handles OptInz0.CheckedChanged
        Try
            OptInz(0)
        Catch ErrorExc As Exception
            ErModule = "LA(dn) - FrmAfzender - OptInz0"
            ErPres()
        End Try
    End Sub

    Private Sub OptInz1_CheckedChanged(sender As Object, e As EventArgs) Handles OptInz1.CheckedChanged
        Try
            OptInz(1)
        Catch ErrorExc As Exception
            ErModule = "LA(dn) - FrmAfzender - OptInz1"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 fills the fields from the employer data and resets the number field to a fixed
    ''' default. Any other index uses the licence data, or the logged-in user for the multiUser
    ''' value, plus the office name padded or cut to 10 characters.
    ''' </summary>
    Sub OptInz(ByVal Indeks As Integer)
        Try
            If Indeks = 0 Then
                txtContPers.Text = Trim(WG(7))
                txtTelnr.Text = TelNrTien(WG(8))
                txtKantoornaam.Text = ""
                MebLbNr.Text = "0000.00.000.L.01"
            Else
                If instellingen.multiUser = "199959" Then
                    txtContPers.Text = gebruiker.naamInLoonAangifte
                    txtTelnr.Text = TelNrTien(gebruiker.telInLoonAangifte)
                Else
                    txtContPers.Text = LicGeg(3)
                    txtTelnr.Text = TelNrTien(LicGeg(4))
                End If
                txtKantoornaam.Text = Strings.Left(Trim(LicGeg(30)) & Space(10), 10) ' naam van de kantoor
                ' Commas are replaced by dots so the text matches the dotted format tested in
                ' MebLbNr_LostFocus1.
                MebLbNr.Text = LicGeg(11).Replace(",", ".")
            End If
        Catch ErrorExc As Exception

            ErModule = "LA(dn) - FrmAfzender - OptInz"
            ErPres()
        End Try
    End Sub

    Private Sub MebLBnr_Enter(sender As Object, e As EventArgs) Handles MebLbNr.Enter
        Try
            ' The selection is posted with BeginInvoke so it runs after focus handling has
            ' finished; done at once, a mouse click that gives focus could undo it.
            BeginInvoke(New Action(Sub() MebLbNr.SelectAll()))
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub txtContPers_Enter(sender As Object, e As EventArgs) Handles txtContPers.Enter
        Try
            BeginInvoke(New Action(Sub() txtContPers.SelectAll()))
        Catch ErrorExc As Exception
            ErModule = "LA(dn) - FrmAfzender - txtContPers_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txtTelnr_Enter(sender As Object, e As EventArgs) Handles txtTelnr.Enter
        Try
            BeginInvoke(New Action(Sub() txtTelnr.SelectAll()))
        Catch ErrorExc As Exception
            ErModule = "LA(dn) - FrmAfzender - txtTelnr_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txtKantoornaam_Enter(sender As Object, e As EventArgs) Handles txtKantoornaam.Enter
        Try
            BeginInvoke(New Action(Sub() txtKantoornaam.SelectAll()))
        Catch ErrorExc As Exception
            ErModule = "LA(dn) - FrmAfzender - txtKantoornaam_Enter"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Clears the shared variables and returns to Frm0WgKies, so a different employer can be
    ''' chosen.
    ''' </summary>
    Private Sub CmdTerug_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch ErrorExc As Exception
            ErModule = "LA(dn) - FrmAfzender - CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The exact text "0000.00.000.L.00" skips the check. Otherwise the first 11 characters without
    ''' dots, such as "1234.56.789" giving "123456789", go to sofiCheck, which reports failure
    ''' through Fout.
    ''' </summary>
    Private Sub MebLbNr_LostFocus1(sender As Object, e As EventArgs) Handles MebLbNr.LostFocus
        Try
            Fout = 0
            If MebLbNr.Text = "0000.00.000.L.00" Then Exit Sub
            sofiCheck(SofiLeeg(PuntenWeg(Strings.Left(MebLbNr.Text, 11))))
            If Fout <> 0 Then

                MessKop = "Controle"
                MessBody = "Controle op sofinummer faalt. Voer een bestaand nummer in of 0000.00.000.L.00 "
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Focus is sent back to the field so the user has to correct it or enter the zero
                ' value.
                MebLbNr.Focus()
            End If
        Catch ErrorExc As Exception
            ErModule = "LA(dn) - FrmAfzender - MebLbnr_Lostfocus"
            ErPres()
        End Try
    End Sub

    Private Sub MebLbNr_TextChanged(sender As Object, e As EventArgs) Handles MebLbNr.TextChanged
        Return

    End Sub

    Private Sub Frm4Afzender_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When JopBel is set, the handler exits at once, so neither the automatic run nor the
            ' title update happens.
            If JopBel Then Exit Sub
            If AllTheWay Then
                If Mid$(WG(40), 22, 1) = "W" Then
                    OptInz0.Checked = True
                Else
                    OptInz1.Checked = True
                End If
                ' Automatic mode selects the saved option, which fills the fields, and then runs
                ' the OK handler directly. If a check fails there, AllTheWay is cleared and the
                ' form stays open for the user.
                cmdOK_Click(sender, e)
                Exit Sub
            End If
            Me.Text = "Inzender loonaangifte " & Jaar & "  " & WgNaam
        Catch ErrorExc As Exception
            ErModule = "LA(dn) - FrmAfzender - Form_shown"
            ErPres()
        End Try

    End Sub

End Class
