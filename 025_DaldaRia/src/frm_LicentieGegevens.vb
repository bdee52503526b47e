' Shows and edits the license holder's details and options, backed by the shared LicGeg array and
' the instellingen object. Load fills LicGeg through LeesLicentieGegevens, replaces entry 1 with
' the office name from instellingen, and copies the entries into the controls. Load also pads
' instellingen.opties to at least seven characters and sets the check boxes from its characters.
' Leave handlers check the payroll tax, Becon and administration numbers as the user moves between
' fields. FormClosing copies the controls back into LicGeg, calls SchrijfLicentieGegevens, then
' updates instellingen and calls WriteFile(gebruiker). The opties update on closing depends on
' Load having done that padding first.
Imports System.Security.Permissions
Imports SelnoDor
Public Class frm_LicentieGegevens

    Private achterGrondNummer As Integer
    Private _formToChange As Form
    ''' <summary>
    ''' Omdat het beeindigen van programma een gedoe is via lover form
    ''' bv. module voor berichtenverkeer verdwijnt pas als hoofdmenu
    ''' beeindigd wordt dan wordt door bijvoorbeeld frm_Notificatie
    ''' gegevens doorgegeven zodat programma door hoofdform afgesloten
    ''' kan worden
    ''' </summary>
    ''' <remarks></remarks>
    Public WriteOnly Property FormToChange As Form
        Set(value As Form)
            _formToChange = value
        End Set
    End Property

    ''' <summary>
    ''' Closing the form raises FormClosing, so leaving through this button also saves the data.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click

        Try
            Fase = 0
            ErBnaam = ""
            Me.Close()

        Catch ex As Exception
            ErModule = "Logisal Hoofdmenu - frm_LicentieGegevens - cmd_Einde_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Runs each time the form gets focus, so the place field's colour is set again after Load has
    ''' filled it.
    ''' </summary>
    Private Sub frm_LicentieGegevens_Activated(sender As System.Object, e As System.EventArgs) Handles MyBase.Activated

        CheckAchtergrondKleur()

    End Sub

    ''' <summary>
    ''' Every close path, whether the button, the window's close box or the application, goes
    ''' through here, so the data is saved whenever the form closes without an error. An exception
    ''' at any step skips the remaining steps and goes to ErPres.
    ''' </summary>
    Private Sub frm_LicentieGegevens_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            Fase = 0
            ErBnaam = ""
            Fase = 10

            'bewaard worden:
            LicGeg(3) = txt_ContactPersoon.Text
            LicGeg(4) = txt_ContactPersoonTel.Text
            LicGeg(5) = txt_ContactPersoonStraat1.Text
            LicGeg(6) = txt_ContactPersoonStraat2.Text
            LicGeg(7) = txt_ContactPersoonPlaats1.Text
            LicGeg(9) = txt_ContactPersoonEmail.Text
            'LicGeg(1) is onbewerkt veld in licentiegegevens
            LicGeg(10) = lgs_AansluitNummerUvi.Text
            ' The payroll tax number is stored in its formatted form, while Load passes the stored
            ' value back in through AddValue.
            LicGeg(11) = lgs_LoonBelastingNummer.TextAsFormatted
            LicGeg(12) = lgs_RelatieNummerGuo.Text
            LicGeg(13) = lgs_BeconNummer.Text

            LicGeg(15) = lgs_InzendNummerAO.Text
            LicGeg(16) = txtCentric.Text

            ' Both paths are passed through ConvertToUncPath before saving, so the stored value
            ' can differ from what the text box showed.
            LicGeg(17) = ConvertToUncPath(txt_AangifteProgramma.Text)
            LicGeg(18) = ConvertToUncPath(txt_AangifteXml.Text)
            LicGeg(19) = txtTKP.Text
            LicGeg(21) = txt_RelatieNummerRecreatie.Text
            LicGeg(23) = lgs_CordaresNummer.GetalAsFormatted
            LicGeg(24) = lgs_RelatieNummerRenlavio.Text
            LicGeg(25) = txt_RelNrZorgWelzijn.Text
            ' Only the LicGeg copy is set here; the opties string in instellingen is kept at
            ' Load's value for this position.
            LicGeg(26) = If(chk_LandControle.Checked, "1", "0")
            LicGeg(27) = txtPGB.Text
            LicGeg(28) = TxtAgh.Text
            LicGeg(29) = txtAZL.Text
            LicGeg(30) = txt_Intermediair.Text

            ' SchrijfLicentieGegevens runs before instellingen is changed, so if it throws, the
            ' catch is reached and the settings file is not written.
            SchrijfLicentieGegevens()
            Fase = 20

            'opties
            instellingen.loonBelastingNummer = LicGeg(11)
            instellingen.uviNummer = LicGeg(10)
            instellingen.guoNummer = LicGeg(12)
            ' Character 7 of opties (index 6) holds the RENLAVIO-update flag, and the other characters
            ' are kept. This relies on Load having padded opties to at least 7 characters.
            instellingen.opties = instellingen.opties.Substring(0, 6) & If(chk_CheckRenlavioUpdate.Checked, "1", "0") & instellingen.opties.Substring(7)
            instellingen.kleineLicentie = lgs_AdministratieNummer.Text
            ' The updated settings are written for the current gebruiker only after all the fields
            ' above have been copied.
            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "Logisal Hoofdmenu - frm_LicentieGegevens - frm_LicentieGegevens_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_LicentieGegevens_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try
            Fase = 0
            ErBnaam = ""

            ' Enter is turned into a Tab keystroke so it moves to the next field, and marking the
            ' key handled stops the default Enter action.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/gegevens-licentiehouder-logisal")
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "Logisal Hoofdmenu - frm_LicentieGegevens - frm_LicentieGegevens_FormClosing"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fase is advanced and ErBnaam holds the value being copied before each step, so both are set
    ''' to the step in progress when the catch calls ErPres.
    ''' </summary>
    Private Sub frm_LicentieGegevens_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try
            Fase = 0
            ErBnaam = ""
            Me.Text = "Gegevens licentiehouder " & ditJaar.ToString

            'maak tooltips
            SetToolTips()

            Application.EnableVisualStyles()
            Fase = 10

            LeesLicentieGegevens()
            ' The office name in instellingen takes precedence. If the trimmed values differ, the
            ' instellingen value (untrimmed) replaces the stored name and is what the text box
            ' shows.
            If LicGeg(1).Trim <> instellingen.naamKantoor.Trim Then
                LicGeg(1) = instellingen.naamKantoor
            End If
            Fase = 101
            ErBnaam = LicGeg(1)
            txtLicentiehoudernaam.Text = LicGeg(1)
            Fase = 103
            ErBnaam = LicGeg(3)
            txt_ContactPersoon.Text = LicGeg(3)
            Fase = 104
            ErBnaam = LicGeg(4)
            txt_ContactPersoonTel.Text = LicGeg(4)
            Fase = 105
            ErBnaam = LicGeg(5)
            txt_ContactPersoonStraat1.Text = LicGeg(5)
            Fase = 106
            ErBnaam = LicGeg(6)
            txt_ContactPersoonStraat2.Text = LicGeg(6)
            Fase = 107
            ErBnaam = LicGeg(7)
            txt_ContactPersoonPlaats1.Text = LicGeg(7)
            Fase = 108
            Fase = 109
            ErBnaam = LicGeg(9)
            txt_ContactPersoonEmail.Text = LicGeg(9)
            Fase = 110
            ErBnaam = LicGeg(10)
            lgs_AansluitNummerUvi.Text = LicGeg(10)
            Fase = 111

            ErBnaam = LicGeg(11)
            lgs_LoonBelastingNummer.AddValue(LicGeg(11))
            Fase = 112
            ErBnaam = LicGeg(12)
            lgs_RelatieNummerGuo.Text = LicGeg(12)
            Fase = 113
            ErBnaam = LicGeg(13)
            lgs_BeconNummer.Text = LicGeg(13)

            Fase = 115
            ErBnaam = LicGeg(15)
            lgs_InzendNummerAO.Text = LicGeg(15)
            ErBnaam = LicGeg(16)
            txtCentric.Text = LicGeg(16)
            Fase = 117
            ErBnaam = LicGeg(17)
            txt_AangifteProgramma.Text = LicGeg(17)
            Fase = 118
            ErBnaam = LicGeg(18)
            txt_AangifteXml.Text = LicGeg(18)
            Fase = 119
            ErBnaam = LicGeg(19)
            txtTKP.Text = LicGeg(19)
            Fase = 121
            ErBnaam = LicGeg(21)
            txt_RelatieNummerRecreatie.Text = LicGeg(21)
            Fase = 123
            ErBnaam = LicGeg(23)
            lgs_CordaresNummer.AddValue(LicGeg(23))
            Fase = 124
            ErBnaam = LicGeg(24)
            lgs_RelatieNummerRenlavio.AddValue(LicGeg(24))

            Fase = 125
            ErBnaam = LicGeg(25)
            txt_RelNrZorgWelzijn.Text = LicGeg(25)

            txtPGB.Text = LicGeg(27)

            ErBnaam = LicGeg(28)
            TxtAgh.Text = LicGeg(28)

            ErBnaam = LicGeg(29)
            txtAZL.Text = LicGeg(29)

            ErBnaam = LicGeg(30)
            txt_Intermediair.Text = LicGeg(30)

            Fase = 130
            ErBnaam = LicGeg(30)
            txt_Intermediair.Text = LicGeg(30)

            'opties
            Fase = 301
            ' Padding with "0" makes the Substring calls at index 4 and 6 below, and the one in
            ' FormClosing, safe for short or empty option strings. The padded value is only saved
            ' if FormClosing writes instellingen.
            While instellingen.opties.Length < 7
                instellingen.opties &= "0"
            End While
            Fase = 302
            ' Character 5 of opties (index 4) drives the land check box.
            If instellingen.opties.Substring(4, 1) = "1" Then
                chk_LandControle.Checked = True
            Else
                chk_LandControle.Checked = False
            End If
            Fase = 303
            ' The administration number field is only filled and shown when character 16 of
            ' sleutel (index 15) is 2, 3 or 4. The Substring call requires sleutel to have at
            ' least 16 characters.
            If instellingen.sleutel.Substring(15, 1) = "2" Or instellingen.sleutel.Substring(15, 1) = "3" Or instellingen.sleutel.Substring(15, 1) = "4" Then
                lgs_AdministratieNummer.AddValue(instellingen.kleineLicentie)
                lgs_AdministratieNummer.Text = AddCharToString(lgs_AdministratieNummer.Text, "0", 3, GeneralFunctions.StartPosition.Begin, 0)
                lgs_AdministratieNummer.Visible = True
            End If

            If instellingen.opties.Substring(6, 1) = "1" Then
                chk_CheckRenlavioUpdate.Checked = True
            Else
                chk_CheckRenlavioUpdate.Checked = False
            End If

        Catch ex As Exception
            ErModule = "Logisal Hoofdmenu - frm_LicentieGegevens - frm_LicentieGegevens_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The place field turns yellow while it holds fewer than seven characters and white from seven
    ''' on. Any exception here is ignored, with no ErPres call.
    ''' </summary>
    Private Sub CheckAchtergrondKleur()
        Try

            If txt_ContactPersoonPlaats1.Text.Length >= 7 Then
                txt_ContactPersoonPlaats1.BackColor = Color.White
            Else
                txt_ContactPersoonPlaats1.BackColor = Color.Yellow
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Computes a weighted check digit. The number is written as six digits, digits 1 to 5 are
    ''' weighted 6, 5, 4, 3, 2, and the sum modulo 11 must equal digit 6, with 10 counting as 0.
    ''' Example: for 123456 the sum is 1*6+2*5+3*4+4*3+5*2 = 50. Then 50 - 44 = 6, which matches the
    ''' last digit, so it returns True. Zero passes without a check, and an exception returns False.
    ''' </summary>
    Private Function BeconCheck(beconNummer As Integer) As Boolean
        Dim check As Integer
        Dim i As Integer
        Dim rest As Integer
        Try
            Fase = 0
            ErBnaam = ""
            If beconNummer = 0 Then
                Return True
            End If

            Fase = 10
            ' The digit positions assume six characters, so the number is padded with leading
            ' zeros to six digits.
            For i = 0 To 4
                check = check + ConvertToInt32(beconNummer.ToString("D6").Substring(i, 1)) * (7 - (i + 1))
            Next
            Fase = 20
            ' Floor of check/11 times 11 is the largest multiple of 11 not above check, so
            ' subtracting it below leaves check mod 11.
            rest = ConvertToInt32(Math.Floor(check / 11) * 11)
            rest = check - rest
            Fase = 30
            If rest = 10 Then rest = 0

            If rest <> ConvertToInt32(beconNummer.ToString("D6").Substring(5, 1)) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            ErModule = "Logisal Hoofdmenu - frm_LicentieGegevens - BeconCheck"
            ErPres()
            Return False
        End Try

    End Function

    Private Sub lgs_LoonBelastingNummer_Leave(sender As Object, e As EventArgs) Handles lgs_LoonBelastingNummer.Leave

        Dim KeyIsValid = False
        Try
            Fase = 0
            ErBnaam = ""
            If lgs_LoonBelastingNummer.InternalError Then Exit Sub


            ' Only a non-empty value is checked, using its first nine unformatted characters with
            ' CheckBSNNummer. Substring(0, 9) needs at least nine characters; a shorter value
            ' throws, and the catch hands it to ErPres.
            If lgs_LoonBelastingNummer.TextNotFormatted.Length <> 0 AndAlso
                Not CheckBSNNummer(lgs_LoonBelastingNummer.TextNotFormatted.Substring(0, 9), True) Then
                ' The flag is set when the check fails; it then triggers clearing the field and
                ' returning focus to it.
                KeyIsValid = True
                MessageBox.Show("Geen geldig loonbelastingnummer. Voer een bestaand nummer in of 0000.00.000.L.00", "Controle", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            If KeyIsValid Then
                lgs_LoonBelastingNummer.Text = ""
                lgs_LoonBelastingNummer.Focus()
            End If

        Catch ex As Exception
            ErModule = "Logisal Hoofdmenu - frm_LicentieGegevens - lgs_LoonBelastingNummer_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_BeconNummer_Leave(sender As System.Object, e As System.EventArgs) Handles lgs_BeconNummer.Leave

        Try
            Fase = 0
            ErBnaam = ""
            If lgs_BeconNummer.InternalError Then Exit Sub


            ' An empty or unparsable field reaches BeconCheck as whatever ConvertToInt32 returns.
            ' A value of 0 always passes.
            If BeconCheck(ConvertToInt32(lgs_BeconNummer.Text)) = False Then
                MessageBox.Show("Controle op Beconnummer faalt. Geef een nieuw nummer of geef 6 nullen.", "Controle", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_BeconNummer.Text = ""
                lgs_BeconNummer.Focus()
            End If

        Catch ex As Exception
            ErModule = "Logisal Hoofdmenu - frm_LicentieGegevens - lgs_BeconNummer_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Changing the administration number is gated. It is allowed only when the first two digits of
    ''' the (five-digit) number equal twice today's day of the month. Otherwise the stored
    ''' kleineLicentie value is put back.
    ''' </summary>
    Private Sub lgs_AdministratieNummer_Leave(sender As System.Object, e As System.EventArgs) Handles lgs_AdministratieNummer.Leave

        'controleer op wijziging administratie nummer, dan zeer kleine licentie
        Dim inpDagVanDeMaand As String
        Dim inp As New SelnoDor.InputBox
        Dim Naam As String = ""
        Dim EenAdmNr As Integer
        Dim AdmNrImportant As String = ""
        Try
            Fase = 0
            ErBnaam = ""
            ' Three successive tests restore the stored number when the field is empty, blank or
            ' evaluates to zero, but only if a positive number is stored.
            If lgs_AdministratieNummer.IsEmpty And Val(instellingen.kleineLicentie) > 0 Then
                'Naar aanleiding van vanaf Werk in uitvoering
                lgs_AdministratieNummer.Text = instellingen.kleineLicentie
            End If

            If lgs_AdministratieNummer.Text.Trim = "" And Val(instellingen.kleineLicentie) > 0 Then
                lgs_AdministratieNummer.Text = instellingen.kleineLicentie
            End If
            If Val(lgs_AdministratieNummer.Text) = 0 And Val(instellingen.kleineLicentie) > 0 Then
                lgs_AdministratieNummer.Text = instellingen.kleineLicentie
            End If
            inpDagVanDeMaand = Date.Now.Day.ToString
            AdmNrImportant = lgs_AdministratieNummer.Text
            ' A four-digit value gets a leading zero so that the first two characters compared
            ' below come from a five-character value. A value shorter than two characters makes
            ' Substring throw into the catch.
            If AdmNrImportant.Length = 4 Then AdmNrImportant = "0" & AdmNrImportant

            ' Example: on the 12th, the value must start with 24 to open the prompt. From the 16th
            ' on, twice the day is 32 or more.
            If ConvertToInt32(AdmNrImportant.Substring(0, 2)) = Val(inpDagVanDeMaand) * 2 Then
                inp.OnlyNumbers = True
                ' The prompt repeats until a number from 1 to 999 is entered. A Cancel leaves
                ' EenAdmNr unchanged, so the loop asks again.
                While EenAdmNr <= 0 Or EenAdmNr >= 1000
                    If inp.ShowDialog("Licentie", "Geef het nummer van de licentie-administratie.", "", Naam, False, 0, 0) <> DialogResult.Cancel Then
                        EenAdmNr = Int32.Parse(Naam)
                    End If
                End While
                lgs_AdministratieNummer.AddValue(EenAdmNr)
                ' The chosen number goes through the same AddCharToString call that Load uses, so
                ' both paths give the same display form.
                lgs_AdministratieNummer.Text = AddCharToString(lgs_AdministratieNummer.Text, "0", 3, GeneralFunctions.StartPosition.Begin, 0)
            Else
                MessageBox.Show("Het wijzigen van het nummer van de licentie-administratie" &
                                Environment.NewLine &
                                "kan alleen middels de helpdesk.",
                                applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_AdministratieNummer.AddValue(instellingen.kleineLicentie)
            End If

        Catch ex As Exception
            ErModule = "Logisal Hoofdmenu - frm_LicentieGegevens - lgs_AdministratieNummer_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The folder dialog opens at the current path, and the text box changes only when the user
    ''' confirms with OK.
    ''' </summary>
    Private Sub cmd_AangifteXml_Click(sender As Object, e As System.EventArgs) Handles cmd_AangifteXml.Click

        Try
            Fase = 0
            ErBnaam = ""
            fld_AangifteXml.SelectedPath = txt_AangifteXml.Text
            If fld_AangifteXml.ShowDialog = Windows.Forms.DialogResult.OK Then
                txt_AangifteXml.Text = fld_AangifteXml.SelectedPath
            End If

        Catch ex As Exception
            ErModule = "Logisal Hoofdmenu - frm_LicentieGegevens - cmd_AangifteXml_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_AangifteProgramma_Click(sender As Object, e As System.EventArgs) Handles cmd_AangifteProgramma.Click

        Try
            Fase = 0
            ErBnaam = ""
            Dim intPositie As Integer = txt_AangifteProgramma.Text.LastIndexOf("\")
            ' The path is split at the last backslash into a start folder and a file name. With no
            ' backslash, or one only at position 0, the dialog keeps its own defaults.
            If intPositie > 0 Then
                ofd_AangifteProgramma.InitialDirectory = txt_AangifteProgramma.Text.Substring(0, intPositie)
                ofd_AangifteProgramma.FileName = txt_AangifteProgramma.Text.Substring(intPositie + 1)
            End If

            ofd_AangifteProgramma.Title = "Programma voor de loonaangifte"
            ofd_AangifteProgramma.Filter = "exe bestanden (*.exe)|*.exe"
            ofd_AangifteProgramma.FilterIndex = 1

            If ofd_AangifteProgramma.ShowDialog = Windows.Forms.DialogResult.OK Then
                txt_AangifteProgramma.Text = ofd_AangifteProgramma.FileName
            End If

        Catch ex As Exception
            ErModule = "Logisal Hoofdmenu - frm_LicentieGegevens - cmd_AangifteProgramma_Click"
            ErPres()
        End Try
    End Sub

    Private Sub SetToolTips()
        Dim ToolTip1 As New ToolTip()

        Try
            Fase = 0
            ErBnaam = ""

            ' The hint names next year, for example 2026 when ditJaar is 2025. It is only attached
            ' when the place text is shorter than six characters at the moment this runs.
            If txt_ContactPersoonPlaats1.Text.Length < 6 Then
                ToolTip1.SetToolTip(txt_ContactPersoonPlaats1, "Ivm automatische facturering LogiSal " & (ditJaar + 1).ToString & " graag invullen.")
            End If
            ToolTip1.SetToolTip(cmd_AangifteXml, "Klik hier om te zoeken op uw systeem naar een geschikte map.")
            ToolTip1.SetToolTip(cmd_AangifteProgramma, "Klik hier om te zoeken op uw systeem naar een geschikte map.")
        Catch ex As Exception
            ErModule = "Logisal Hoofdmenu - frm_LicentieGegevens - SetToolTips"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Leaving the place field recolours it at once, without waiting for the form to be activated
    ''' again.
    ''' </summary>
    Private Sub txt_ContactPersoonPlaats1_Leave(sender As Object, e As EventArgs) Handles txt_ContactPersoonPlaats1.Leave
        CheckAchtergrondKleur()
    End Sub

    ''' <summary>
    ''' Has no body; the Handles clause keeps the event wired, but nothing runs when the text
    ''' changes.
    ''' </summary>
    Private Sub lgs_AdministratieNummer_TextChanged(sender As Object, e As EventArgs) Handles lgs_AdministratieNummer.TextChanged

    End Sub

    Private Sub grp_Identificatie_Enter(sender As Object, e As EventArgs) Handles grp_Identificatie.Enter

    End Sub

    Private Sub lblAZL_Click(sender As Object, e As EventArgs) Handles lblAZL.Click

    End Sub
End Class
