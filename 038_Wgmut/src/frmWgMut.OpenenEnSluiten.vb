' Loads, saves and closes the employer edit form, and handles its keyboard shortcuts. On load it
' builds the help text, which depends on the customer type, and fills the list boxes from shared
' arrays. It then configures three grids and hands over to LadenFormLoadDeel2. On close it may
' first cancel and open the AOF settings tab. Otherwise it saves through OpslaanAllesWerkgever,
' which can set SluitCancel to keep the form open. The shared variable Oude is both a scratch
' string and a flag, and Fase records the step reached before a failure.
Imports System.Text
Imports SelnoDor.GeneralFunctions
Imports SelnoDor.Services
Partial Public Class frmWgMut
    Inherits System.Windows.Forms.Form

    Private Sub frmWgMut_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Openen formulier WERKGEVER beginscherm.
        lblNorratecHelp.Text = ""

        Dim NorratecHelpString As New StringBuilder

        ' When this is not an NORRATEC customer, the send method choice is hidden and only a notice is
        ' shown.
        If IsNorratecCustomer() = False Then
            lblNorratecHelp.Text += "Binnenkort beschikbaar"
            lblNorratecHelp.Text += vbCrLf + vbCrLf + "Op dit tabblad kunt u binnenkort aangeven hoe u de loonstroken en de jaaropgaven wilt versturen."
            lblNorratecHelp.Text += vbCrLf + vbCrLf + "Optioneel is de medewerker app. U kunt hier kosteloos gebruik van maken."

            ' Non-customers only see the notice, because the group box with the send-method choice
            ' is hidden for them.
            gbSendSlipMethod.Visible = False
        Else
            lblNorratecHelp.Text += "Op dit tabblad kunt u aangeven hoe u de loonstroken en jaaropgaven wilt versturen."

            lblNorratecHelp.Text += vbCrLf
            lblNorratecHelp.Text += vbCrLf + "Naast het versturen via e-mail, kunt u er nu ook voor kiezen om de loonstroken en jaaropgaven (kosteloos)"
            lblNorratecHelp.Text += vbCrLf + "aan te bieden via de LogiSal Medewerker App."

            lblNorratecHelp.Text += vbCrLf
            lblNorratecHelp.Text += vbCrLf + "Hiervoor dient u wel akkoord te gaan met de voorwaarden die van toepassing zijn. Deze worden weergegeven"
            lblNorratecHelp.Text += vbCrLf + "wanneer u ervoor kiest om gebruik te maken van de app."

            lblNorratecHelp.Text += vbCrLf
            lblNorratecHelp.Text += vbCrLf + "Als de Medewerker App is ingeschakeld, worden uw werknemers bij het verzenden van de stroken gewezen op"
            lblNorratecHelp.Text += vbCrLf + "deze voorziening via het e-mailadres wat u heeft vastgelegd bij de module 'Werknemer'."
            lblNorratecHelp.Text += vbCrLf + "Met dat e-mailadres loggen zij in de Logisal Medewerker App ook in."
        End If

        Try
            ' Fase is overwritten before each step, so when the catch block runs it still holds
            ' the last step that was reached.
            Fase = 0 : ErBnaam = ""

            Fase = 661
            ' Example: if WgNr is "0042", Bnaam becomes Pad followed by "0042\0042WG.dat".
            Bnaam = Pad & WgNr & "\" & WgNr & "WG.dat"

            ' Oude is only borrowed here to build the header text and is cleared right after use.
            ' OpslaanAllesWerkgever later reads Oude for the flags "eruit" and "OpslaanAnnuleren".
            Oude = "Hier vult u o.a. het standaard aantal uren in de week in."
            Oude += Chr(13)
            Oude += "De sociale lasten vindt u op tab INHOUDINGEN. Het vakantiegeld op de tab RESERVERINGEN."
            Oude += Chr(13)
            Oude += "Op de tab DIVERSEN staan belangrijke zaken c.q. instellingen. Kijk hier svp naar. "
            Oude += Chr(13)
            Oude += "Rechts vindt u navigatieknoppen met pijlen waarmee u naar de vorige/volgende werkgever kunt."
            Oude += Chr(13)
            Oude += "Druk F2 als u help wenst."
            lblPicKop.Text = Oude : Oude = ""

            Fase = 22 : LstCao.Items.Clear()
            ' Cao is read from index 1 through CaoLaatste, so when CaoLaatste is 0 the list stays
            ' empty.
            For MIt As Integer = 1 To CaoLaatste
                LstCao.Items.Add(Cao(MIt))
            Next

            Fase = 25 : ModWg.LeesGrondSlagen("MAS")

            'LVP ZONDER HOOFDING tbv layouts:
            Fase = 29
            ' The loop runs 30 times, with MIt at 1, 201, … 5801, and reads LO(2), LO(202), …
            ' LO(5802). LY is raised before each use, so the entries are numbered 101 to 130.
            Dim LY As Integer = 100
            For MIt As Integer = 1 To 6000 Step 200
                LY += 1
                Oude = LY.ToString & "  " & LO(MIt + 1)
                LstLayouts.Items.Add(Oude)
            Next

            Fase = 37 : LstBP.Items.Clear()
            ' BHpakketten is read from index 0 through BHaantal inclusive, which gives BHaantal +
            ' 1 entries.
            For MIt As Integer = 0 To BHaantal
                LstBP.Items.Add(BHpakketten(MIt))
            Next

            SStab1.SelectedTab = TabAlgemeen

            'Workaround. Invisible tabs initiele positie van de DataGridViews is verkeerd wat problemen geeft bij
            'het positioneren van de invoervelden.
            '------------------------------------------------------------------------------------------
            Fase = 300
            FgP.ClearSelection()

            Fase = 309
            With FgP
                ' Each grid edits on entry and selects one full row at a time. Columns 1 to 5 must
                ' exist; if one is missing, an exception is thrown and handled by the catch below.
                .EditMode = DataGridViewEditMode.EditOnEnter
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

            Fase = 320
            FGW.ClearSelection()

            Fase = 309
            With FGW
                .EditMode = DataGridViewEditMode.EditOnEnter
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

            Fase = 330
            FGsf.ClearSelection()

            Fase = 309
            With FGsf
                .EditMode = DataGridViewEditMode.EditOnEnter
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

            LadenFormLoadDeel2() ' FGsf 1, 7, 8 of 9 te zichtbaar ; FGW 1 te zichtbaar
        Catch ex As Exception
            ' ErModule names where the error happened before ErPres reports it.
            ErModule = "WG(dn) - FrmWgMut - FormLoad"
            ErPres()
        End Try

    End Sub


    Private Sub frmWgMut_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The AOF check runs before anything is saved. If the user answers Yes, the close is
        ' cancelled and nothing is written.
        Dim aof = New EmployerService(Pad).GetAofFromArray(WG)
        If (aof IsNot Nothing) Then
            If (aof.IsActive = True) Then
                If (aof.IsTariefChecked = False) Then
                    If (Methods.AskSetAofTariefNow() = DialogResult.Yes) Then
                        e.Cancel = True
                        ' Example: a WgLineNumber of 380 gives (380 − 50) / 30 = 11 as the tab
                        ' index. CInt rounds any fractional result.
                        Dim aofTabIndex = CInt((aof.WgLineNumber - 50) / 30)
                        OpenFormAdvanced(aofTabIndex) 'Check AOF (=settings window is opened at the Aof tab)
                        Return
                    End If
                End If
            End If
        End If

        Try
            Fase = 0 : ErBnaam = ""

            'aanpassing werkgever: Geen deelopslag, dat gaf problemen.
            'opslag inclusief reservering, inhouding etc.
            OpslaanAllesWerkgever()

            Fase = 661
            Bnaam = Pad & WgNr & "\" & WgNr & "WG.dat"

            ' This runs even when the save has just set SluitCancel; the cancel check only comes
            ' after it.
            SchrijfOpenBestandenFix(False, False)

            ' SluitCancel is set by OpslaanAllesWerkgever when validation fails or the save is
            ' aborted. The flag is reset here so the next close attempt starts clean.
            If SluitCancel = True Then
                e.Cancel = True
                SluitCancel = False
                Exit Sub
            End If

            Try
                ' CloseKomtVan chooses the next step. "Andere" shows frmWgKies again. "Grootboek"
                ' starts grootboek.exe with the login name and closes the chooser.
                ' "SectorWijzigen" shows frmHerstel. Any other value closes the chooser. Errors in
                ' this step are discarded, so the close still goes ahead.
                If CloseKomtVan = "Andere" Then
                    Application.OpenForms.Item("frmWgKies").Visible = True
                ElseIf CloseKomtVan = "Grootboek" Then
                    Shell(Pad & "grootboek.exe " & gebruiker.loginNaam, AppWinStyle.NormalFocus)
                    CloseForm("frmWgKies")
                ElseIf CloseKomtVan = "SectorWijzigen" Then
                    frmHerstel.Show()
                Else
                    CloseForm("frmWgKies") 'zodat panel verdwijnt
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frmWgMut_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""

            'ALT PIJL RECHTS -> NAAR VOLGENDE WERKGEVER
            If (e.KeyCode And Keys.KeyCode) = Keys.Right AndAlso e.Modifiers = Keys.Alt Then
                GaNaarVolgendeWerkgever()

                'ALT PIJL LINKS -> NAAR VORIGE WERKGEVER
            ElseIf (e.KeyCode And Keys.KeyCode) = Keys.Left AndAlso e.Modifiers = Keys.Alt Then
                GaNaarVorigeWerkgever()
            End If

            'vervanging enter door tab en met selectie
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then 'F2/F1 help
                ' F1 and F2 both open the same help page and swallow the key.
                Help.ShowHelp(Me, "https://support.example/kennisbank/werkgever-logisal")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "WgMut - FormKeyDown"
            ErPres()
        End Try
    End Sub

    Sub OpslaanAllesWerkgever()
        Try
            Fase = 0 : ErBnaam = ""
            ' When Oude is "eruit", the whole save is skipped and SluitCancel is left unchanged.
            If Oude <> "eruit" Then

                'opties checken op goede lengte
                'opns opties / 5 onderdelen omd 5e evt later nodig zou kunnen zijn.
                Fase = 5 : If Len(instellingen.opties) < 4 Then instellingen.opties = "1111"
                If Len(instellingen.opties) = 4 Then instellingen.opties = instellingen.opties & "0"

                Fase = 121
                'check op aanwezigheid loonkodes waar het NOODZAKELIJKE is::
                For MIt As Integer = 1 To 9
                    ' A reservation fails this check when it is active ("J"), column 13 is not
                    ' "N", column 15 has the value 0 and column 9 is below 11. Val returns 0 for
                    ' empty or non-numeric text, so such values count as 0. The first failing
                    ' reservation stops the save before anything is written.
                    If ResStam(MIt, 1) = "J" AndAlso
                        ResStam(MIt, 13) <> "N" AndAlso
                        Val(ResStam(MIt, 15)) = 0 AndAlso Val(ResStam(MIt, 9)) < 11 Then
                        Dim ER_Weg As String = "Fout in Reservering " & MIt & vbCr
                        ER_Weg += "Geen loonkode gekozen voor uitkering bij reservering nr " & MIt.ToString
                        MessKop = "Reservering "
                        MessBody = ER_Weg
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SluitCancel = True
                        Exit Sub
                    End If
                Next

                Fase = 123
                ' A reservation with type 11 needs a code from 100 to 199 in column 14. For
                ' example, 150 passes, while 0 or 200 blocks the save.
                For MIt As Integer = 1 To 9
                    If Val(ResStam(MIt, 9)) = 11 Then
                        If Not (Val(ResStam(MIt, 14)) >= 100 And Val(ResStam(MIt, 14)) < 200) Then
                            Dim ER_Weg As String = "Fout in Reservering " & MIt & vbCr
                            ER_Weg += "Geen loonkode gekozen voor inhouding bij reservering nr " & MIt.ToString
                            MessKop = "Reservering "
                            MessBody = ER_Weg
                            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            SluitCancel = True
                            Exit Sub
                        End If
                    End If
                Next

                Dim WhkAofLetter As String = ""
                ' Blocks 11 to 20 are scanned at index 22 + MIt × 30; for MIt = 11 that is
                ' WG(352). Padding with spaces keeps Left safe for short or empty entries. The
                ' three letters come from passing WG(43 + MIt × 30) through lvp6 with 15 and
                ' keeping the last three characters.
                For MIt As Integer = 11 To 20
                    If Strings.Left(WG(22 + MIt * 30) & "     ", 7) = "WNSWHK*" Then
                        WhkAofLetter = Strings.Right(lvp6(ConvertToInt32(WG(43 + MIt * 30)), 15), 3)
                        Exit For
                    End If
                Next

                ' The dialog only appears when the letters differ from the first three characters
                ' of WG(14) and character 47 of WG(40) is "0". If no letters are found, or WG(14)
                ' is shorter than 3 characters, character 47 of WG(40) is reset to "0" instead.
                If WhkAofLetter.Length = 3 And WG(14).Length >= 3 Then
                    If Not WhkAofLetter = WG(14).Substring(0, 3) AndAlso
                            Mid(WG(40), 47, 1) = "0" Then
                        frmNietMeerVragen.ShowDialog()
                    End If
                Else
                    WG(40) = VervangDeelString(WG(40), 47, "0")
                End If

                Fase = 156 : WgUit()
                Fase = 161 : SchrijfAfd()
                ' Oude is checked only after WgUit and SchrijfAfd have run. If it holds
                ' "OpslaanAnnuleren", the stamp and reservation data are not written and the close
                ' is cancelled.
                Fase = 174 : If Oude = "OpslaanAnnuleren" Then SluitCancel = True : Exit Sub

                ' The chosen slip send method is put into WG(44) before SchrijfWgStam and
                ' SchrijfWgReserv are called.
                WG(44) = "SendSlipMethod=" & GetSelectedSlipMethod()

                SchrijfWgStam()
                SchrijfWgReserv()

            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - OpslaanAllesWerkgever"
            ErPres()
        End Try
    End Sub
End Class
