' Lets the user pick a payroll period, a tax period or a production date range, together with
' payment options, and then builds a payment statement for the chosen employer. On OK, the choices
' are checked and saved into the employer flag string WG(40). The form then loops over every
' employee and reads their booking slips into SL, collecting payment lines in an
' objBetalenPrintGegevens. If chosen, it writes an ISO 20022 pain.001.001.03 credit-transfer XML,
' which may also be zipped with a password. It then warns about IBANs shared between employees and
' hands the data to frmPrintKasStaat. All steps share module-level state (WG, Emp, SL, EmpNr,
' SepaBetaalInfo, Fase), so the order of the reading calls matters.
Imports System.IO
Imports C1.C1Zip
Imports System.Text
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Public Class frmBetaalSlipPeriode

    ''' <summary>
    ''' The current item's IBAN and employee number in CheckDubbeleIBAN's loop are kept in fields so
    ''' that the FindAll lambda there can compare against them.
    ''' </summary>
    Private iBan As String
    Private werkNemerNummer As String

    ''' <summary>
    ''' Ends the whole employer flow by closing the employer choice form as well, whereas cmd_Terug
    ''' closes only this form.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            ' Every handler first resets the shared Fase and ErBnaam, so that an ErPres report
            ' names this handler's step and file rather than values left over from an earlier
            ' call.
            Fase = 0 : ErBnaam = ""
            frmWerkgeverKies.Close()
            Me.Close()
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Switching to payroll periods enables only the period panel and fills both ends of the range
    ''' with the value in WG(27).
    ''' </summary>
    Private Sub rdb_Periode_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_Periode.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            SetControls()
            If rdb_Periode.Checked Then
                lgs_PeriodeVan.AddValue(WG(27))
                lgs_PeriodeTM.AddValue(WG(27))
                lgs_PeriodeVan.Focus()
            Else
                ' When the option is switched off, both period fields are cleared so that stale
                ' numbers are not read later.
                lgs_PeriodeVan.ResetText()
                lgs_PeriodeTM.ResetText()
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - rdb_Periode_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' This parameterless overload enables only the panel of the selected radio button; the
    ''' SetControls(Boolean) overload instead handles the buttons and cursor while processing runs.
    ''' </summary>
    Private Sub SetControls()
        Try
            Fase = 0 : ErBnaam = ""
            pnl_Periode.Enabled = rdb_Periode.Checked
            pnl_Tijdvak.Enabled = rdb_TijdVak.Checked
            pnl_ProductieTijdvak.Enabled = rdb_ProductieTijdvak.Checked
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - SetControls"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_TijdVak_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_TijdVak.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            SetControls()
            If rdb_TijdVak.Checked Then
                ' The "from" field is built as "01/" plus characters 3–4 of WG(28), and the "to"
                ' field takes characters 0–4, so both fall in the month stored there; this fails
                ' if WG(28) is shorter than 5 characters.
                lgs_TijdVakVan.AddValue("01/" & WG(28).Substring(3, 2), False)
                lgs_TijdvakTM.AddValue(WG(28).Substring(0, 5), False)
            Else
                lgs_TijdVakVan.Reset(False)
                lgs_TijdvakTM.Reset(False)
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - rdb_TijdVak_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_ProductieTijdvak_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_ProductieTijdvak.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            SetControls()
            If rdb_ProductieTijdvak.Checked Then
                ' The production range defaults to today for both ends; SlipFileCheck later
                ' compares it with the date-time in SL(1,4).
                lgs_ProductieTijdvakVan.AddValue(Now, False)
                lgs_ProductieTijdvakTM.AddValue(Now, False)
            Else
                lgs_ProductieTijdvakVan.Reset(False)
                lgs_ProductieTijdvakTM.Reset(False)
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - rdb_ProductieTijdvak_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Closing by any route other than quitting brings the hidden employer choice form back; cmd_Ok
    ''' only hides this form, so that path does not reach here.
    ''' </summary>
    Private Sub frm_06BetaalSlipPeriode_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0 : ErBnaam = ""

            'werkgeverkeuze weer tonen
            If quitingApplication = False Then
                Application.OpenForms("frm_06WerkgeverKies").Visible = True
            End If

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - frm_06BetaalSlipPeriode_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_BetaalSlipPeriode_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            ' RETURN send as TAB
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into Tab so that data entry moves field by field, and the key
                ' itself is suppressed so buttons do not fire.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 open the online help page for this screen.
                Help.ShowHelp(Me, "https://support.example/kennisbank/betalen-logisal")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - frm_BetaalSlipPeriode_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the title, fills the memo and SEPA text from WG, and decides whether the employer is in
    ''' the construction sector. It then enables the sector-dependent options and finally restores
    ''' the saved checkbox states from WG(40).
    ''' </summary>
    Private Sub frm_BetaalSlipPeriode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'load form
        Try
            Fase = 0 : ErBnaam = ""
            Text = "Betaalstaat " & WgNr & " " & WG(1)

            ' lees wg gegevens
            TxtSepatekst.Text = WG(47).Trim
            Fase = 26
            ' A stored memo of "0" or "1" is treated as no memo, so neither value is shown to the
            ' user.
            If WG(16) = "0" Then WG(16) = ""
            If WG(16).Trim = "1" Then WG(16) = ""
            txtBoodschap.Text = WG(16)

            Fase = 30
            LeesReserveringen(WgNr)

            ' Hier bepalen wij of het een bouwsector betreft
            Fase = 40
            ' sectorBouw is true for the listed sector IDs; otherwise the first four characters of
            ' WG(25) decide. It is later used by GetGegevensBor and GetGegevensBouwLonenTsf to
            ' choose the payee name.
            If SectorID = "003" Or SectorID = "056" Or SectorID = "057" Or SectorID = "058" Or SectorID = "059" Or SectorID = "060" Or SectorID = "006" Then
                sectorBouw = True
            Else
                sectorBouw = False
                ' PadRight(4) keeps Substring from throwing when WG(25) is shorter than four
                ' characters.
                If WG(25).PadRight(4).Substring(0, 4) = "10 -" Or WG(25).PadRight(4).Substring(0, 4) = "51 -" Then sectorBouw = True
            End If

            'verzorg enabled en disabled van onderdelen
            chk_GewoonLoon.Enabled = sectorBouw
            ' Two further sectors can exclude ordinary pay even though they are not construction
            ' sectors.
            If SectorID = "012" Or SectorID = "052" Then
                chk_GewoonLoon.Enabled = True
            End If

            'vakgfonds en tsf
            If SectorID = "003" Or SectorID = "006" Or SectorID = "012" Or SectorID = "052" Or SectorID = "058" Or SectorID = "059" Or SectorID = "060" Or SectorID = "017" _
           Or Val(WG(73)) = 393 Then
                ' The fund option defaults to on for these sectors or when WG(73) is 393, and is
                ' disabled and off for all others.
                chk_TsfEnVakgFonds.Enabled = True
                chk_TsfEnVakgFonds.Checked = True
            Else
                chk_TsfEnVakgFonds.Enabled = False
                chk_TsfEnVakgFonds.Checked = False

            End If

            'op eerste keus
            rdb_Periode.Checked = True

            ' Positions 22–29 of WG(40) hold the eight checkbox flags in the same order that
            ' WerkWgBij writes them. They override the defaults set above, including the fund
            ' checkbox even when it is disabled. The preceding rdb_Periode.Checked = True also
            ' fires its handler, which fills the period fields.
            If WG(40).Length >= 30 Then
                chk_LevensLoop.Checked = WG(40).Substring(22, 1) = "1"
                chk_TweedeRekening.Checked = WG(40).Substring(23, 1) = "1"
                chk_BankSparen.Checked = WG(40).Substring(24, 1) = "1"
                chk_TsfEnVakgFonds.Checked = WG(40).Substring(25, 1) = "1"
                chk_GewoonLoon.Checked = WG(40).Substring(26, 1) = "1"
                chk_KolomMaakDatum.Checked = WG(40).Substring(27, 1) = "1"
                chk_SepaBestand.Checked = WG(40).Substring(28, 1) = "1"
                chk_PrintBestandsLocatie.Checked = WG(40).Substring(29, 1) = "1"
            End If

            ' Position 37 holds the batch-booking flag and is read only when the string is long
            ' enough, so older, shorter flag strings leave the checkbox as it is.
            If WG(40).Length >= 38 Then
                ChkBatch.Checked = WG(40).Substring(37, 1) = "1"
            End If

            ' Position 42 holds the flag that leaves the creditor name out of the creditor account
            ' block in the SEPA XML.
            If WG(40).Length >= 43 Then
                chkExcludeNm.Checked = WG(40).Substring(42, 1) = "1"
            End If

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - frm_BetaalSlipPeriode_Load"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Runs the whole job: validate the input, save the flags, collect options and the range, ask
    ''' for the SEPA file name and password, read every employee's slips, write the SEPA file, check
    ''' for duplicate IBANs, and open the print form. Cancelling the save dialog or answering No to
    ''' the IBAN warning returns with the buttons enabled again.
    ''' </summary>
    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click
        'form okee
        Dim kasStaatGegevens As New objBetalenPrintGegevens
        Dim printOpties As New objBetalenPrintOpties
        Try
            Fase = 0 : ErBnaam = ""

            Fase = 2
            ' Validation shows its own message and focuses the field, so returning here is enough.
            If VerplichteVeldenCheck() = False Then Exit Sub

            Fase = 4
            ' SepaBetaalInfo is shared state read later by MaakHetSepaBestand, GetGegevensBor and
            ' GetGegevensGewoonLoon, so it has to be set before any data is gathered.
            SepaBetaalInfo = TxtSepatekst.Text

            Fase = 6
            ' The checkbox choices are written to WG(40) and stored before processing, so they are
            ' kept even if a later step fails.
            WerkWgBij()

            Fase = 8
            ' Disables OK, End and Back and shows a wait cursor; every early exit below has to
            ' call SetControls(True) again.
            SetControls(False)

            'maak een opties record aan
            Fase = 10
            printOpties.levensLoop = chk_LevensLoop.Checked
            printOpties.tweedeRekening = chk_TweedeRekening.Checked
            printOpties.bankSparen = chk_BankSparen.Checked
            printOpties.tsfEnVakgFonds = chk_TsfEnVakgFonds.Checked
            printOpties.gewoonLoonNietMeenemen = chk_GewoonLoon.Checked
            printOpties.kolomMaakDatum = chk_KolomMaakDatum.Checked
            ' A department of 0 means every department; any other number limits bookings in
            ' SlipFileCheck to that department.
            printOpties.afdeling = lgs_AfdelingNummer.GetalAsInteger

            printOpties.maakSepabestand = chk_SepaBestand.Checked

            Fase = 12
            If chk_SepaBestand.Checked Then
                ' The payment date text is kept in dd/mm/yyyy form, and MaakHetSepaBestand reads
                ' it by character position.
                printOpties.sepaBetaalDatum = lgs_BetaalDatum.DatumAsFormatted
                printOpties.sepaPrintBestandsLocatie = chk_PrintBestandsLocatie.Checked
            End If

            printOpties.Spaww = True

            'print op periode of op tijdvak
            Fase = 20
            With kasStaatGegevens
                ' Only one branch runs, and gekozenPeriode tells SlipFileCheck which of the
                ' period, tijdvak or production fields to compare.
                If rdb_Periode.Checked Then
                    Fase = 22
                    .gekozenPeriode = "Periode"
                    .printPeriodeRegel = "Van periode " & lgs_PeriodeVan.GetalAsFormatted & " t/m periode " & lgs_PeriodeTM.GetalAsFormatted
                    .periodeVan = lgs_PeriodeVan.GetalAsInteger
                    .periodeTM = lgs_PeriodeTM.GetalAsInteger
                ElseIf rdb_TijdVak.Checked Then
                    Fase = 24
                    .gekozenPeriode = "Tijdvak"
                    .printPeriodeRegel = "Tijdvak van " & lgs_TijdVakVan.DatumAsFormatted & " t/m " & lgs_TijdvakTM.DatumAsFormatted
                    .tijdvakVan = lgs_TijdVakVan.DatumAsDate
                    .tijdvakTM = lgs_TijdvakTM.DatumAsDate
                ElseIf rdb_ProductieTijdvak.Checked Then
                    Fase = 26
                    .gekozenPeriode = "ProductieTijdvak"
                    .printPeriodeRegel = "Productietijdvak van " & lgs_ProductieTijdvakVan.DatumAsFormatted & " t/m " & lgs_ProductieTijdvakTM.DatumAsFormatted
                    .prodTijdvakVan = lgs_ProductieTijdvakVan.DatumAsDate
                    ' One day is added to the end of the production range because SlipFileCheck
                    ' compares it with a date that carries a time of day; without it, bookings
                    ' made after midnight on the last chosen day would fall outside the range.
                    .prodTijdvakTM = lgs_ProductieTijdvakTM.DatumAsDate.AddDays(1)

                End If
            End With

            Fase = 30
            ' An informational message only; processing continues whatever the user clicks.
            If lgs_AfdelingNummer.GetalAsInteger <> 0 Then
                'mededeling dat alleen de boekingen van die afdeling worden meegenomen
                MessageBox.Show("Het afdelingnummer gaat mee in de boeking." & Environment.NewLine _
                              & "Er wordt gekeken naar een match tussen de door u geselecteerde afdeling" & Environment.NewLine _
                              & "en de afdeling in de boeking." & Environment.NewLine _
                              & "Er wordt niet vergeleken met de huidige afdeling (die kan anders zijn).", _
                              "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' sepabestand naam opvragen
            Fase = 36
            If printOpties.maakSepabestand Then
                ' The dialog starts in the folder stored in WG(36).
                sfd_SaveBestandAs.InitialDirectory = WG(36)
                sfd_SaveBestandAs.Title = "Sepa bestand"
                sfd_SaveBestandAs.Filter = "XML bestanden (*.XML)|*.XML"
                sfd_SaveBestandAs.FilterIndex = 1
                ' The suggested name uses the text of the period "to" field and ditJaar, even when
                ' a tijdvak or production range was chosen.
                sfd_SaveBestandAs.FileName = "SEPA" & lgs_PeriodeTM.Text & ditJaar.ToString & ".XML"

                Fase = 38
                If sfd_SaveBestandAs.ShowDialog() = DialogResult.OK Then
                    'overzetten in optie
                    printOpties.sepaBestandsNaam = sfd_SaveBestandAs.FileName
                Else
                    'annuleren
                    SetControls(True)
                    Me.Cursor = Cursors.Default
                    ' Cancelling the save dialog stops the whole run before any employee data is
                    ' read.
                    Exit Sub
                End If
            End If

            'encrypt
            Fase = 40

            Fase = 10
            ' versleutel and wachtwoord are passed to MaakHetSepaBestand; encryption only happens
            ' when both are set.
            Dim versleutel As Boolean = False
            Dim wachtwoord As String = WG(39)
            If printOpties.maakSepabestand Then
                ' Padding with spaces guarantees that index 39 exists; a padded string has a space
                ' there, so the user is asked.
                If WG(40).Length < 40 Then WG(40) &= Space(40)
                ' A "1" at index 39 means "don't ask again". The stored password in WG(39) is then
                ' used silently, and encryption is on only if it is not blank.
                If WG(40).Substring(39, 1) = "1" Then
                    If WG(39).Trim = "" Then versleutel = False Else versleutel = True
                Else
                    Dim nieuwewachtwoord As New frm_PdfWachtwoord
                    Fase = 12
                    nieuwewachtwoord.lblVraag.Text = "Wilt u het bestand zippen en versleutelen met een wachtwoord?"
                    nieuwewachtwoord.txtWw.Text = WG(39).Trim
                    ' The dialog is modal, so its fields are read only after the user has closed
                    ' it.
                    nieuwewachtwoord.ShowDialog()

                    Dim stamBijwerken As Boolean = False
                    Dim vraag As String = "0"
                    If nieuwewachtwoord.ChkNietVragen.Checked Then vraag = "1"

                    ' The "don't ask" choice is written at position 40 through VervangDeelString;
                    ' this is the same character read above as index 39.
                    If WG(40).Substring(39, 1) <> vraag Then
                        WG(40) = VervangDeelString(WG(40), 40, vraag)
                        stamBijwerken = True
                    End If

                    ' A changed password is stored only when the user ticks save. Otherwise the
                    ' employer record is still written if only the "don't ask" flag changed, so at
                    ' most one write happens.
                    If nieuwewachtwoord.txtWw.Text.Trim <> WG(39).Trim And nieuwewachtwoord.chkOpslaan.Checked Then
                        WG(39) = nieuwewachtwoord.txtWw.Text.Trim
                        SchrijfWgStam()
                    ElseIf stamBijwerken Then
                        SchrijfWgStam()
                    End If

                    ' Any non-blank password typed in the dialog turns on encryption for this run,
                    ' whether or not it was saved.
                    If nieuwewachtwoord.txtWw.Text.Trim <> "" Then
                        Fase = 16
                        versleutel = True
                        wachtwoord = nieuwewachtwoord.txtWw.Text.Trim
                    End If
                    nieuwewachtwoord.Dispose()
                End If
            End If

            'Lees werknemergegevens
            Fase = 60
            ' Reloads the employer record and the employee index, then sorts the index according
            ' to the employee order setting before the loop below walks it.
            Call LeesWgStam()
            Call LeesEmpDex()
            Call WerkNemerSorteer(Not ConvertToBoolean(instellingen.werkNemerVolgorde))

            Fase = 64
            'WerkGever-gegevens voor de staat:
            kasStaatGegevens.titel = "BETAALSTAAT"
            ' The header data for the statement; IBAN and BIC come from fixed columns of WG(11).
            kasStaatGegevens.naamWerkgever = WgNr & " " & WG(1)
            ' WG(11) holds the IBAN in characters 0–33 and the BIC in characters 34–44, both with
            ' spaces removed. A WG(11) shorter than 45 characters makes the BIC Substring throw,
            ' and the handler then stops in ErPres.
            kasStaatGegevens.ibanWerkgever = WG(11).Substring(0, 34).Trim.Replace(" ", "")
            kasStaatGegevens.bicWerkgever = WG(11).Substring(34, 11).Trim.Replace(" ", "")

            ' Without a stored BIC, objBicNummer derives one from the employer IBAN.
            If kasStaatGegevens.bicWerkgever.Length = 0 Then
                'bic ophalen op basis van iban.
                Fase = 68
                Dim bicTest As New objBicNummer
                kasStaatGegevens.bicWerkgever = bicTest.GetBicNummer(kasStaatGegevens.ibanWerkgever)
            End If

            Fase = 70
            ' EmpDex is walked from index 1 to EmpLaatste. The first four characters of each entry
            ' give EmpNr, and LeesEmpStam loads that employee into Emp before the slips are read.
            For items = 1 To EmpLaatste
                EmpNr = EmpDex(items).Substring(0, 4)
                LeesEmpStam()

                SlipFileActions(kasStaatGegevens, printOpties)

            Next

            Fase = 72
            If printOpties.maakSepabestand Then
                ' Runs only after all employees are collected, because the XML needs the full
                ' transaction list and totals.
                MaakHetSepaBestand(kasStaatGegevens, printOpties, versleutel, wachtwoord)
                ' The print options then point to the file that was actually produced, either the
                ' zip or the XML.
                printOpties.sepaBestandsNaam = SepaWisselNaam
            End If


            Fase = 74
            ' The duplicate check runs after the SEPA file has been written, so answering No stops
            ' only the print.
            If CheckDubbeleIBAN(kasStaatGegevens) = False Then
                SetControls(True)
                Return
            End If

            'print instellen:
            Fase = 76
            ' The print form is shown non-modally with the options and collected data, and this
            ' form is only hidden, so FormClosing does not bring the employer choice back here.
            Dim printKasstaat As New frmPrintKasStaat
            With printKasstaat
                .PrintOpties = printOpties
                .SetKasstaatData = kasStaatGegevens
                .Show()
            End With


            Fase = 78
            Me.Visible = False
            Me.Cursor = Cursors.Default

            Fase = 99
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - cmd_Ok_Click"
            ErPres()
            ' After an error the cursor is reset, but the buttons disabled by SetControls(False)
            ' stay as they are.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Checks the input in a fixed order and stops at the first problem with a message and focus on
    ''' the field concerned. The order is payment date, the chosen range, department, employer IBAN
    ''' and date length for SEPA, and the fund member number. It returns True only when every check
    ''' passes.
    ''' </summary>
    Private Function VerplichteVeldenCheck() As Boolean
        Try
            Fase = 0 : ErBnaam = ""

            ' controle betaaldatum
            If chk_SepaBestand.Checked Then
                Try
                    ' Convert.ToDateTime throws on empty or unreadable text, and the inner Catch
                    ' reports that as a missing date. A date before today is rejected.
                    If Convert.ToDateTime(lgs_BetaalDatum.Text) < Now.Date Then
                        MessageBox.Show("Betaaldatum mag niet voor vandaag zijn.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        lgs_BetaalDatum.Select()
                        Return False
                    End If
                    Fout = 0
                Catch
                    MessageBox.Show("Betaaldatum is niet ingevuld.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    lgs_BetaalDatum.Select()
                    Return False


                End Try

            End If

            'dan het Tijdvak
            If rdb_ProductieTijdvak.Checked Then
                If lgs_ProductieTijdvakVan.IsEmpty Then
                    MessageBox.Show("Datum van is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    lgs_ProductieTijdvakVan.Select()
                    Return False
                End If
                If lgs_ProductieTijdvakTM.IsEmpty Then
                    MessageBox.Show("Datum t/m is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    lgs_ProductieTijdvakTM.Select()
                    Return False
                End If

                ' ControleOpDatum with groterDan is read so that True means the start is later
                ' than the end, which is treated as an invalid range.
                If lgs_ProductieTijdvakVan.ControleOpDatum(lgs_ProductieTijdvakTM.DatumAsDate, SelnoDorDateBox.CheckOpties.groterDan) Then
                    MessageBox.Show("Datum t/m kan niet kleiner zijn dan datum start.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    lgs_ProductieTijdvakTM.Select()
                    Return False
                End If

            End If
            If rdb_TijdVak.Checked Then
                If lgs_TijdVakVan.IsEmpty Then
                    MessageBox.Show("Datum van is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    lgs_TijdVakVan.Select()
                    Return False
                End If
                If lgs_TijdvakTM.IsEmpty Then
                    MessageBox.Show("Datum t/m is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    lgs_TijdvakTM.Select()
                    Return False
                End If

                If lgs_TijdVakVan.ControleOpDatum(lgs_TijdvakTM.DatumAsDate, SelnoDorDateBox.CheckOpties.groterDan) Then
                    MessageBox.Show("Datum t/m kan niet kleiner zijn dan datum start.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    lgs_TijdvakTM.Select()
                    Return False
                End If
            End If

            ' An empty department is rejected, while 0 is allowed and means every department.
            If lgs_AfdelingNummer.Text = "" Then
                MessageBox.Show("Veld afdeling mag niet leeg zijn.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                lgs_AfdelingNummer.Select()
                Return False
            End If


            If chk_SepaBestand.Checked Then
                ' WG(11) is padded to 34 characters so that the IBAN substring below cannot throw;
                ' the padded value stays in WG.
                If WG(11).Length < 34 Then WG(11) = AddCharToString(WG(11), " ", 34, GeneralFunctions.StartPosition.ToEnd)

                If CheckIban(WG(11).Substring(0, 34)) = False Then
                    MessageBox.Show("IBAN werkgever fout. Er kan geen bestand gemaakt worden.", "SEPA controle", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    ' Unchecking the box fires chk_SepaBestand_CheckedChanged, which disables the
                    ' SEPA controls and clears the date.
                    chk_SepaBestand.Checked = False
                    Return False
                Else
                    ' betaaldatum is verplicht
                    If lgs_BetaalDatum.Text.Length < 10 Then
                        ' A date that parsed above but is shorter than 10 characters, so not in
                        ' full dd/mm/yyyy form, is still rejected, because MaakHetSepaBestand
                        ' slices it by position.
                        Fase = 129
                        MessageBox.Show("Veld 'betaaldatum is verplicht", "SEPA Controle", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        lgs_BetaalDatum.Focus()
                        Return False
                    End If
                End If
            End If

            'controleer op ledennummer
            If chk_TsfEnVakgFonds.Checked Then
                ' A member number of just "-" counts as not filled, and fund payments cannot be
                ' made without it.
                If WG(13).Trim = "-" Then
                    MessageBox.Show("Het ledennummer Cordares is niet gevuld. U kunt dit doen bij Werkgever.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - VerplichteVeldenCheck"
            ErPres()
            Return False
        End Try
    End Function

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the pain.001.001.03 XML line by line in sepaMemo, starting at index 1: group header,
    ''' one payment-information block, and one credit-transfer block per item not marked
    ''' sepaOverslaan. Four slots are reserved for counts and sums and filled in after the loop.
    ''' WegschrijvenBestand then writes the file, and it is optionally zipped with a password.
    ''' SepaWisselNaam is left holding the path of the file the user should send.
    ''' </summary>
    Private Sub MaakHetSepaBestand(ByVal kasStaatGegevens As objBetalenPrintGegevens, ByVal printOpties As objBetalenPrintOpties, Optional versleutel As Boolean = False, Optional wachtwoord As String = "")
        Dim sepaText As String
        ' The array has 30001 slots, and index 0 is never used because sepaTeller is incremented
        ' before each write; the per-transaction lines have to fit in this fixed size.
        Dim sepaMemo(30000) As String
        Dim sepaTeller As Integer, sepaBedragRegel As Integer, _
            sepaTotaalBedrag As Integer, ntxCtrlSum As Integer, sepaAantalTransacties As Integer
        Dim dag As String, kopieerNaam As String
        Dim pos As Integer, Bestandsnaam As String


        Try
            Fase = 0 : ErBnaam = ""

            Fase = 1
            sepaTeller += 1
            sepaText = "<?xml version=""1.0"" encoding=""UTF-8""?>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 2
            sepaTeller += 1
            ' The namespace and the xsi attribute form one opening Document tag split over two
            ' lines.
            sepaText = "<Document xmlns=""urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"""
            sepaMemo(sepaTeller) = sepaText

            Fase = 3
            sepaTeller += 1
            sepaText = "xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">"
            sepaMemo(sepaTeller) = sepaText

            Fase = 16
            sepaTeller += 1
            sepaText = vbTab & "<CstmrCdtTrfInitn>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 18
            sepaTeller += 1
            sepaText = vbTab & vbTab & "<GrpHdr>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 20
            sepaTeller += 1
            ' MsgId is "MID", the employer number, a dash and a local timestamp with zero-padded
            ' parts, giving the pattern MID<employer>-yyyy-mm-ddThh:mm:ss.
            sepaText = "MID" & WgNr & "-"
            dag = Date.Today.Day.ToString
            If dag.Length = 1 Then dag = "0" & dag
            Dim maand As String = Date.Today.Month.ToString
            If maand.Length = 1 Then maand = "0" & maand
            Dim uur As String = TimeOfDay.Hour.ToString
            If uur.Length = 1 Then uur = "0" & uur
            Dim minuten As String = TimeOfDay.Minute.ToString
            If minuten.Length = 1 Then minuten = "0" & minuten
            Dim seconden As String = TimeOfDay.Second.ToString
            If seconden.Length = 1 Then seconden = "0" & seconden

            sepaText = vbTab & vbTab & vbTab & "<MsgId>" & sepaText & Date.Today.Year & "-" & maand & "-" & dag & "T" & uur & ":" & minuten & ":" & seconden & "</MsgId>"
            sepaMemo(sepaTeller) = sepaText


            Fase = 22
            sepaTeller += 1
            ' The time is read again for CreDtTm, so it can be a second later than the one in
            ' MsgId; the day and month are reused.
            uur = TimeOfDay.Hour.ToString
            If uur.Length = 1 Then uur = "0" & uur
            minuten = TimeOfDay.Minute.ToString
            If minuten.Length = 1 Then minuten = "0" & minuten
            seconden = TimeOfDay.Second.ToString
            If seconden.Length = 1 Then seconden = "0" & seconden
            sepaText = vbTab & vbTab & vbTab & "<CreDtTm>" & Date.Today.Year & "-" & maand & "-" & dag & "T" & uur & ":" & minuten & ":" & seconden & "</CreDtTm>"
            sepaMemo(sepaTeller) = sepaText


            Fase = 24
            'plaatsen voor aantal transacties en totaalbedrag
            sepaTeller += 1
            ' Two slots are reserved in the group header. Both are filled after the loop, one with
            ' NbOfTxs and one with CtrlSum.
            sepaBedragRegel = sepaTeller

            sepaTeller += 1
            sepaTotaalBedrag = sepaTeller


            Fase = 28
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "<InitgPty>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 30
            sepaTeller += 1
            ' The initiating party name is WG(48) unless that is blank or "0", otherwise WG(1). It
            ' is XML-escaped, and chk_SepaBestand_CheckedChanged checks the same choice.
            If WG(48).Trim <> "" And WG(48) <> "0" Then
                sepaText = vbTab & vbTab & vbTab & vbTab & "<Nm>" & System.Security.SecurityElement.Escape(WG(48).Trim) & "</Nm>"
            Else
                sepaText = vbTab & vbTab & vbTab & vbTab & "<Nm>" & System.Security.SecurityElement.Escape(WG(1).Trim) & "</Nm>"
            End If
            sepaMemo(sepaTeller) = sepaText

            Fase = 98
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "</InitgPty>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 99
            sepaTeller += 1
            sepaText = vbTab & vbTab & "</GrpHdr>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 100
            sepaTeller += 1
            sepaText = vbTab & vbTab & "<PmtInf>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 102
            sepaTeller += 1
            If SepaBetaalInfo.Trim.Length > 1 Then
                sepaText = SepaBetaalInfo.Trim
            End If
            sepaText = "Loonbetaling datum " & Today.Day & "/" & Today.Month & "/" & Today.Year
            ' PmtInfId is cut to at most 35 characters.
            If sepaText.Length > 35 Then sepaText = sepaText.Substring(0, 35)

            sepaText = vbTab & vbTab & vbTab & "<PmtInfId>" & sepaText & "</PmtInfId>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 104
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "<PmtMtd>TRF</PmtMtd>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 106
            Dim batchBook As String = "true"
            ' Batch booking comes from index 37 of WG(40), which WerkWgBij has padded to at least
            ' 43 characters before this runs.
            If WG(40).Substring(37, 1) = "0" Then batchBook = "false"

            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "<BtchBookg>" & batchBook & "</BtchBookg>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 109
            sepaTeller += 1
            ' Two more reserved slots in PmtInf are filled after the loop in the same order:
            ' NbOfTxs, then CtrlSum.
            ntxCtrlSum = sepaTeller
            sepaTeller += 1
            sepaAantalTransacties = sepaTeller

            Fase = 107
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "<PmtTpInf>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 110
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & vbTab & "<SvcLvl> <Cd>SEPA</Cd> </SvcLvl>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 112
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & vbTab & "<CtgyPurp><Cd>SALA</Cd></CtgyPurp>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 117
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "</PmtTpInf>"
            sepaMemo(sepaTeller) = sepaText


            Fase = 110

            sepaTeller += 1
            ' The dd/mm/yyyy payment date is rearranged by character position into yyyy-mm-dd:
            ' characters 6–9, then 3–4, then 0–1.
            sepaText = printOpties.sepaBetaalDatum.Substring(6, 4) & "-" & printOpties.sepaBetaalDatum.Substring(3, 2) & "-" & printOpties.sepaBetaalDatum.Substring(0, 2)
            sepaText = vbTab & vbTab & vbTab & "<ReqdExctnDt>" & sepaText & "</ReqdExctnDt>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 120
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "<Dbtr>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 121
            sepaTeller += 1
            If WG(48).Trim <> "" And WG(48) <> "0" Then
                sepaText = vbTab & vbTab & vbTab & vbTab & "<Nm>" & System.Security.SecurityElement.Escape(WG(48).Trim) & "</Nm>"
            Else
                sepaText = vbTab & vbTab & vbTab & vbTab & "<Nm>" & System.Security.SecurityElement.Escape(WG(1).Trim) & "</Nm>"
            End If

            ' The debtor name is escaped and then stripped of accents by Diakriet.
            sepaMemo(sepaTeller) = Diakriet(sepaText)

            Fase = 129
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "</Dbtr>"
            sepaMemo(sepaTeller) = sepaText


            Fase = 130
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "<DbtrAcct>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 131
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & vbTab & "<Id>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 133
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<IBAN>" & kasStaatGegevens.ibanWerkgever & "</IBAN>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 138
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & vbTab & "</Id>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 139
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "</DbtrAcct>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 140
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "<DbtrAgt>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 141
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & vbTab & "<FinInstnId>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 143
            sepaTeller += 1
            ' The BIC is either the stored one or the one derived in cmd_Ok; an empty BIC still
            ' produces an empty BIC element.
            sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<BIC>" & kasStaatGegevens.bicWerkgever & "</BIC>"
            sepaMemo(sepaTeller) = sepaText


            Fase = 148
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & vbTab & "</FinInstnId>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 149
            sepaTeller += 1
            sepaText = vbTab & vbTab & vbTab & "</DbtrAgt>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 160
            sepaTeller += 1
            ' Charge bearer SLEV is written once for the whole payment block.
            sepaText = vbTab & vbTab & vbTab & "<ChrgBr>SLEV</ChrgBr>"
            sepaMemo(sepaTeller) = sepaText


            ' record per transactie ------------------------------------------------------------------------------------------------------------

            Dim recNummer As Integer = 0
            Dim sepaBedragTotaal As Double = 0
            ' Items marked sepaOverslaan are left out entirely, and recNummer counts only the
            ' items actually written, which becomes NbOfTxs.
            For Each item In kasStaatGegevens.listKasstaatGegevens
                Fase = 200
                If item.sepaOverslaan = False Then
                    recNummer += 1
                    sepaTeller += 1
                    Fase = 210
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & "<CdtTrfTxInf>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 212
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "<PmtId>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 214
                    sepaTeller += 1
                    pos += 1

                    Dim maandSepa As String = Date.Today.Month.ToString
                    If maandSepa.Length = 1 Then maandSepa = "0" & maandSepa
                    Dim dagSepa As String = Date.Today.Day.ToString
                    If dagSepa.Length = 1 Then dagSepa = "0" & dagSepa
                    ' EndToEndId is the date as yyyymmdd, the running item number pos and the
                    ' trimmed payee name, without separators. A value over 35 characters is cut to
                    ' 34, then accents are removed.
                    kopieerNaam = (Date.Today.Year & maandSepa & dagSepa & pos & item.naam.Trim)
                    If kopieerNaam.Length > 35 Then kopieerNaam = kopieerNaam.Substring(0, 34)
                    kopieerNaam = Diakriet(kopieerNaam)
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<EndToEndId>" & kopieerNaam & "</EndToEndId>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 218
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "</PmtId>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 220
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "<Amt>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 222
                    sepaTeller += 1
                    ' sepaBedragTotaal adds up the written amounts, but CtrlSum below is taken
                    ' from totaalPerBank.
                    sepaBedragTotaal += ConvertToDouble(item.bedrag)
                    ' The amount is formatted to two decimals and its decimal comma becomes a dot,
                    ' so "1234,50" is written as 1234.50.
                    sepaText = FormatNumber(item.bedrag, 2, False, True, False, 0)
                    sepaText = sepaText.Replace(",", ".")

                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<InstdAmt Ccy=""EUR"">" & sepaText & "</InstdAmt>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 229
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "</Amt>"
                    sepaMemo(sepaTeller) = sepaText


                    Fase = 230
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "<CdtrAgt>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 232
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<FinInstnId>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 234
                    sepaTeller += 1
                    ' Closing tags for the payment block, the initiation and the document follow
                    ' the last transaction.
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<BIC>" & item.bic & "</BIC>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 236
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "</FinInstnId>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 239
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "</CdtrAgt>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 240
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "<Cdtr>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 244
                    sepaTeller += 1
                    sepaText = item.naam
                    If sepaText.Length > 70 Then
                        sepaText = sepaText.Substring(0, 70)
                    End If

                    ' Creditor names are cut to 70 characters and stripped of accents, but they
                    ' are not XML-escaped.
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<Nm>" & Diakriet(sepaText) & "</Nm>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 249
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "</Cdtr>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 250
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "<CdtrAcct>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 252
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<Id>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 254
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<IBAN>" & item.iban & "</IBAN>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 256
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "</Id>"
                    sepaMemo(sepaTeller) = sepaText

                    'Naam opnemen
                    If chkExcludeNm.Checked = False Then
                        ' When chkExcludeNm is unchecked, the creditor name is repeated inside the
                        ' creditor account block, with the same 70-character cut.
                        Fase = 257
                        sepaTeller += 1
                        sepaText = item.naam
                        If sepaText.Length > 70 Then
                            sepaText = sepaText.Substring(0, 70)
                        End If

                        sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<Nm>" & Diakriet(sepaText) & "</Nm>"
                        sepaMemo(sepaTeller) = sepaText
                    End If


                    Fase = 259
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "</CdtrAcct>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 230
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "<RmtInf>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 232
                    sepaTeller += 1
                    ' The remittance text is written as it is, without escaping or accent removal.
                    sepaText = vbTab & vbTab & vbTab & vbTab & vbTab & "<Ustrd>" & item.omschrijving & "</Ustrd>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 239
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & vbTab & "</RmtInf>"
                    sepaMemo(sepaTeller) = sepaText

                    Fase = 299
                    sepaTeller += 1
                    sepaText = vbTab & vbTab & vbTab & "</CdtTrfTxInf>"
                    sepaMemo(sepaTeller) = sepaText

                End If
            Next

            Fase = 816
            sepaTeller += 1
            sepaText = vbTab & vbTab & "</PmtInf>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 820
            sepaTeller += 1
            sepaText = vbTab & "</CstmrCdtTrfInitn>"
            sepaMemo(sepaTeller) = sepaText

            Fase = 821
            sepaTeller += 1

            sepaText = "</Document>"
            sepaMemo(sepaTeller) = sepaText


            'Nu nog het aantal transacties en het totaal bedrag plaatsen:
            '------------------------------------------------------------
            'plaats aantal transacties
            sepaText = vbTab & vbTab & vbTab & "<NbOfTxs>" & recNummer & "</NbOfTxs>"
            ' The count line goes into the first reserved slot of both pairs, the header's and the
            ' payment block's.
            sepaMemo(sepaBedragRegel) = sepaText
            sepaMemo(ntxCtrlSum) = sepaText


            'plaats totaal sepaBedrag 
            sepaText = FormatNumber(kasStaatGegevens.totaalPerBank.ToString, 2, False, True, False, 0)

            ' CtrlSum uses totaalPerBank rounded to two decimals by GetGegevens, with the decimal
            ' comma turned into a dot, and goes into the second reserved slot of both pairs.
            sepaText = sepaText.Replace(",", ".")
            sepaText = vbTab & vbTab & vbTab & "<CtrlSum>" & sepaText & "</CtrlSum>"
            sepaMemo(sepaTotaalBedrag) = sepaText
            sepaMemo(sepaAantalTransacties) = sepaText

            'sepa bestand wegschrijven
            '------------------------------------------------------------
            Call WegschrijvenBestand(printOpties, sepaMemo, sepaTeller)


            'versleuteld:
            '--------------------------
            If versleutel And wachtwoord.Trim <> "" Then
                ' The plain XML is written first. The short pause comes before the zip is created
                ' from it.
                Fase = 500
                Call Pause(1)
                Fase = 501

                Fase = 540
                'Create a new zip archive and open it for writing
                Dim zip1 As New C1ZipFile


                Fase = 550
                ' The zip goes into the XML's folder under the same base name with ".zip", so
                ' "…\SEPA.XML" becomes "…\SEPA.zip"; a name without a dot makes Substring throw.
                pos = printOpties.sepaBestandsNaam.LastIndexOf("\")
                Bestandsnaam = printOpties.sepaBestandsNaam.Substring(0, pos + 1)

                Dim xmlNaam As String = printOpties.sepaBestandsNaam.Substring(pos + 1)
                pos = xmlNaam.LastIndexOf(".")
                Dim zipNaam As String = xmlNaam.Substring(0, pos) & ".zip"
                ErBnaam = Bestandsnaam & zipNaam
                ' ErBnaam is set to the zip path just before Create, so a failure there is
                ' reported with that file name.
                zip1.Create(Bestandsnaam & zipNaam)

                Fase = 552
                ' The password is set before the entry is added, so the XML inside the zip is
                ' encrypted with it.
                zip1.Password = wachtwoord

                'Add the file(s) to the zip archive
                Fase = 554
                ' The XML is added from disk and also left on disk unencrypted, as the message
                ' below tells the user.
                zip1.Entries.Add(printOpties.sepaBestandsNaam)

                MessageBox.Show("Er zijn 2 bestanden opgeslagen: XML (zonder wachtwoord) en ZIP (met wachtwoord).  Nu wordt de print samengesteld. Als u gaat mailen wordt de zip verstuurd.", _
                                "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' The zip path becomes the file to send and is passed on to the print options by
                ' cmd_Ok.
                SepaWisselNaam = Bestandsnaam & zipNaam
            Else
                MessageBox.Show("Het Sepa bestand is gemaakt. " & printOpties.sepaBestandsNaam & ". Nu wordt de print samengesteld.", "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Without encryption, the XML itself is the file to send.
                SepaWisselNaam = printOpties.sepaBestandsNaam
            End If

            Fase = 560

            Fase = 556
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - MaakHetSepaBestand"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' Joins slots 1 to sepaTeller with line breaks and removes every "&amp;" from the whole text.
    ''' It then replaces any existing file with it; StreamWriter writes UTF-8, matching the XML
    ''' declaration.
    ''' </summary>
    Private Sub WegschrijvenBestand(ByVal printOpties As objBetalenPrintOpties, ByVal sepaText() As String, ByVal sepaTeller As Integer)
        Dim sepaMemo As String = ""

        Try
            Fase = 0 : ErBnaam = ""

            For sepaT As Integer = 1 To sepaTeller
                sepaMemo &= sepaText(sepaT) & Environment.NewLine
            Next

            'verwijder de &
            sepaMemo = sepaMemo.Replace("&", "")

            ' An existing file of the same name is deleted first so that the new content replaces
            ' it completely.
            If System.IO.File.Exists(printOpties.sepaBestandsNaam) Then System.IO.File.Delete(printOpties.sepaBestandsNaam)

            Using sepaBestand As New System.IO.StreamWriter(printOpties.sepaBestandsNaam)
                sepaBestand.Write(sepaMemo)
                sepaBestand.Flush()
            End Using
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - WegschrijvenBestand"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Warns when a net-pay IBAN belongs to more than one employee. Only items that
    ''' FindToControleren keeps are checked, and only IBANs that are not skipped, contain no "*" and
    ''' pass CheckIban. Returning True continues; False comes from the user's No or from an error.
    ''' </summary>
    Private Function CheckDubbeleIBAN(ByVal kasStaatGegevens As objBetalenPrintGegevens) As Boolean
        Dim dubbel As New List(Of objWerknemerGegevens)
        Dim temp As List(Of objWerknemerGegevens)

        Dim werkNemerNummerVorige As String = ""
        Dim melding As String


        Try

            temp = kasStaatGegevens.listKasstaatGegevens
            ' Only ordinary net-pay items are compared, because GetGegevensGewoonLoon is the only
            ' shown place that sets NettoLoon1.
            temp = temp.FindAll(AddressOf FindToControleren)

            If temp.Count = 0 Then Return True

            'dan doorlopen
            '-------------------
            For Each itemX In temp
                iBan = itemX.iban
                werkNemerNummer = itemX.nummer
                If itemX.sepaOverslaan = False And itemX.iban.IndexOf("*") = -1 Then
                    If CheckIban(iBan) Then
                        ' Consecutive items of the same employee are checked once, so an employee
                        ' with several slips in the range is not reported against themself.
                        If werkNemerNummerVorige <> werkNemerNummer Then
                            ' Finds items with the same IBAN but another employee number, and only
                            ' the first of them is recorded. If employees 0001 and 0002 share an
                            ' IBAN, checking 0001 adds 0002's item and checking 0002 adds 0001's
                            ' item, so both are listed.
                            Dim zelfdeIban = temp.FindAll(Function(x) ((x.iban = iBan) And (x.nummer <> werkNemerNummer)))

                            If zelfdeIban.Count >= 1 Then
                                dubbel.Add(zelfdeIban.Item(0))
                            End If

                        End If

                    End If
                End If
                werkNemerNummerVorige = werkNemerNummer
            Next

            ' The list is sorted by IBAN, so employees sharing an account appear next to each
            ' other in the message.
            If dubbel.Count = 0 Then Return True

            'sorteer
            dubbel = dubbel.OrderBy(Function(GetItem) GetItem.iban).ToList

            'meld voor vervolg
            melding = "Let op, sommige IBAN komen vaker voor. Dit gebeurt in de volgende gevallen." & Environment.NewLine & Environment.NewLine

            'maak lijst
            'wn, iban
            For Each item In dubbel
                melding &= "Wn: " & item.nummer & " IBAN: " & item.iban & Environment.NewLine
            Next
            melding &= Environment.NewLine & "Wilt u toch doorgaan?"

            ' Yes continues to the print; No returns False, and cmd_Ok re-enables the buttons.
            If MessageBox.Show(melding, "IBAN check", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then Return True Else Return False

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - CheckDubbeleIBAN"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Predicate for FindAll that keeps only items flagged as ordinary net pay.
    ''' </summary>
    Private Function FindToControleren(ByVal item As objWerknemerGegevens) As Boolean
        Try
            If item.NettoLoon1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - FindToControleren"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Walks all bookings of the current employee (EmpNr) for this employer. Bookings are numbered
    ''' from 1 until LeesBoeking returns a row whose SL(1,1) is "LEEG". Each booking that passes
    ''' SlipFileCheck is added by GetGegevens.
    ''' </summary>
    Private Sub SlipFileActions(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal printOpties As objBetalenPrintOpties)
        'haal de gegevens op
        Try
            Fase = 0 : ErBnaam = ""

            BoeknEind = False
            ' LeesSlipFile has to run before LeesBoeking, which fills the shared SL array for one
            ' booking at a time.
            Call LeesSlipFile(WgNr, EmpNr)
            Dim boeknr As Integer
            Do While BoeknEind = False
                boeknr += 1
                Call LeesBoeking(boeknr)
                ' "LEEG" marks the end; BoeknEind is shared state set here so that the loop
                ' condition also ends.
                If SL(1, 1) = "LEEG" Then BoeknEind = True : Exit Do
                If SlipFileCheck(kasStaatGegevens, printOpties) Then
                    Call GetGegevens(kasStaatGegevens, printOpties)
                End If

            Loop
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - SlipFileActions"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether the booking now in SL falls in the chosen range and department. The range is
    ''' compared with SL(1,2) for periods, SL(1,3) for tijdvak and SL(1,4) for production. A date
    ''' that cannot be converted counts as out of range, and any error returns False, so the booking
    ''' is skipped.
    ''' </summary>
    Private Function SlipFileCheck(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal printOpties As objBetalenPrintOpties) As Boolean
        'controleer periode
        'controleer afdeling, als ingevuld
        Dim wnPeriodeTijdvakTrue As Boolean = False
        Dim sepaPeriodeDatumStart As DateTime
        Dim prodAanvang As Date
        Try
            Fase = 0 : ErBnaam = ""

            Select Case kasStaatGegevens.gekozenPeriode
                Case "Periode"
                    ' The period bounds are inclusive: with a range of 3 to 5, periods 3, 4 and 5
                    ' pass.
                    If ConvertToInt32(SL(1, 2)) >= kasStaatGegevens.periodeVan And ConvertToInt32(SL(1, 2)) <= kasStaatGegevens.periodeTM Then
                        wnPeriodeTijdvakTrue = True
                    End If
                Case "Tijdvak"
                    'stuur met datum
                    If ConvertToDate(SL(1, 3), sepaPeriodeDatumStart) Then
                        If sepaPeriodeDatumStart >= kasStaatGegevens.tijdvakVan And sepaPeriodeDatumStart <= kasStaatGegevens.tijdvakTM Then
                            wnPeriodeTijdvakTrue = True
                        End If
                    End If
                Case "ProductieTijdvak"
                    ' Production compares the date-time in SL(1,4) with an end that cmd_Ok moved
                    ' one day later, so the whole last day is included.
                    If ConvertToDate(SL(1, 4), prodAanvang) Then
                        If prodAanvang >= kasStaatGegevens.prodTijdvakVan And prodAanvang <= kasStaatGegevens.prodTijdvakTM Then
                            wnPeriodeTijdvakTrue = True
                        End If
                    End If
            End Select

            If wnPeriodeTijdvakTrue = False Then Return False

            Fase = 1322
            If printOpties.afdeling = 0 Then
                Return True
            Else
                ' A non-zero department must match the department stored in the booking, SL(1,5);
                ' the employee's current department is not looked at.
                If Convert.ToInt16(SL(1, 5)) = printOpties.afdeling Then Return True Else Return False
            End If

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - SlipFileCheck"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds the current booking's payment lines to the shared statement in a fixed order: ordinary
    ''' net pay (unless excluded), other-account pay, then fund payments. It then tidies amounts and
    ''' totals. Because it runs once per booking, the rounding and SEPA counts cover the whole list
    ''' collected so far, and the last run gives the final values.
    ''' </summary>
    Private Sub GetGegevens(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal printOpties As objBetalenPrintOpties)

        Try
            Fase = 0 : ErBnaam = ""

            'Gewoon loon meegenomen
            If printOpties.gewoonLoonNietMeenemen = False Then
                GetGegevensGewoonLoon(kasStaatGegevens, printOpties.maakSepabestand)
            End If

            ' Other-account pay is always requested; GetGegevensOverigLoon itself returns at once
            ' when neither the second account nor bank savings is checked.
            GetGegevensOverigLoon(kasStaatGegevens, printOpties.maakSepabestand)

            ' Both fund sources run only when the fund checkbox is on.
            If printOpties.tsfEnVakgFonds Then
                GetGegevensBouwLonenTsf(kasStaatGegevens, printOpties.maakSepabestand)
                GetGegevensBor(kasStaatGegevens, printOpties.maakSepabestand)
            End If

            '2 decimalen
            For Each item In kasStaatGegevens.listKasstaatGegevens
                ' Every amount collected so far, not only this booking's, is reformatted to two
                ' decimals each time.
                item.bedrag = FormatNumber(item.bedrag, 2, False, False, False, 0)
            Next


            ' The running totals are rounded after each booking, and MaakHetSepaBestand later uses
            ' totaalPerBank as the SEPA control sum.
            kasStaatGegevens.nettoTotaal = Math.Round(kasStaatGegevens.nettoTotaal, 2)
            kasStaatGegevens.totaalPerBank = Math.Round(kasStaatGegevens.totaalPerBank, 2)
            kasStaatGegevens.totaalPerKas = Math.Round(kasStaatGegevens.totaalPerKas, 2)

            ' Counts the items going into the SEPA file and sets aantalOvergeslagenInSepa to True
            ' as soon as any item is skipped.
            If printOpties.maakSepabestand Then
                Dim counter As Integer
                For Each item In kasStaatGegevens.listKasstaatGegevens
                    If item.sepaOverslaan Then
                        kasStaatGegevens.aantalOvergeslagenInSepa = True
                    Else
                        counter += 1
                    End If
                Next
                kasStaatGegevens.aantalPostenSepa = counter
            End If


        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetGegevens"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Scans the slip lines of the current booking for wage codes between 101 and 198 whose code
    ''' table entry in LK(4) has "S" at character 27. For each one found, it adds a fund payment to
    ''' a fixed account, with the amount rescaled by the matching AoPerc row.
    ''' </summary>
    Private Sub GetGegevensBor(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal maakSepaBestand As Boolean)

        Try
            Fase = 0 : ErBnaam = ""

            Dim positie As Integer = 19
            Dim nieuw As objWerknemerGegevens
            Dim rayonCode As Integer

            Dim rayonCode2 As String
            While SL(positie, 1).ToUpper <> "EINDESLIP"
                positie += 1

                ' The bounds are exclusive, so code 101 gives rayonCode 1 and code 198 gives 98.
                If Val(SL(positie, 1)) > 100 And Val(SL(positie, 1)) < 199 Then
                    rayonCode = ConvertToInt32(SL(positie, 1)) - 100
                    If LK(4, rayonCode).Substring(27, 1) = "S" Then
                        nieuw = New objWerknemerGegevens
                        nieuw.nummer = EmpNr
                        nieuw.woonPlaats = "Amsterdam"
                        ' gemaaktOp is the text of SL(1,4) before its first space; without a space
                        ' IndexOf returns -1, Substring throws, and the rest of this scan is
                        ' skipped.
                        nieuw.gemaaktOp = SL(1, 4).Substring(0, SL(1, 4).IndexOf(" "))
                        nieuw.periode = SL(1, 2)
                        nieuw.periodeDatum = SL(1, 3)
                        ' Whether the item is left out of SEPA comes from the shared setting in
                        ' sociaalInformatie, not from the slip line.
                        nieuw.sepaOverslaan = ConvertToBoolean(sociaalInformatie.nietMeenemenInSepa)
                        nieuw.naam = "St.Tijdspaarfonds"
                        If sectorBouw = False Then nieuw.naam = "Vakantiefonds"
                        nieuw.iban = "NL10ABNA0437614328"
                        ' When column 4 matches an AoPerc percentage, the amount is scaled by
                        ' AoPerc(i,1)/AoPerc(i,0). With an amount of 100 and a row of 8 and 2, the
                        ' amount becomes 2/8 × 100 = 25.
                        Getal = Val(SL(positie, 3))

                        For procentenIndex As Integer = 1 To 8
                            If Val(SL(positie, 4)) = AoPerc(procentenIndex, 0) Then
                                Getal = AoPerc(procentenIndex, 1) / AoPerc(procentenIndex, 0) * Getal
                            End If
                        Next
                        nieuw.bedrag = Getal.ToString
                        kasStaatGegevens.nettoTotaal += Getal

                        rayonCode2 = "DO&R "
                        For letters = 0 To Emp(9).Length - 1
                            If (Emp(9).Substring(letters, 1) <> ".") And (Emp(9).Substring(letters, 1)) <> " " Then
                                rayonCode2 = rayonCode2 & Emp(9).Substring(letters, 1)
                            End If
                        Next letters

                        ' An empty payment text is replaced by "Salaris" in the shared
                        ' SepaBetaalInfo, so later items also see that value.
                        If SepaBetaalInfo.Trim.Length = 0 Then
                            SepaBetaalInfo = "Salaris"
                        End If

                        nieuw.omschrijving = SepaBetaalInfo & " periode " & nieuw.periode

                        ' ClieOfSepa gets the IBAN padded to 44 characters, which is the bank-line
                        ' width this code passes to it everywhere.
                        ClieOfSepa(kasStaatGegevens, nieuw, AddCharToString(nieuw.iban, " ", 44, GeneralFunctions.StartPosition.ToEnd, 0), maakSepaBestand)
                        kasStaatGegevens.listKasstaatGegevens.Add(nieuw)

                    End If
                End If
            End While

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetGegevensBor"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds a fund payment for each slip line whose column 5 carries "095" at characters 9–11. The
    ''' digit at character 12 selects the fund record in ResStam, and lines whose LK(4) entry has
    ''' "T" at character 27 are skipped. The amount is rescaled like in GetGegevensBor, and the
    ''' description combines the employee's place or Emp(49) with part of WG(13) and the period.
    ''' </summary>
    Private Sub GetGegevensBouwLonenTsf(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal maakSepaBestand As Boolean)

        Try
            Fase = 0 : ErBnaam = ""

            Dim positie As Integer = 19
            Dim nieuw As objWerknemerGegevens
            Dim rayonCode As Integer, vakgfondsCode As Integer
            Dim iban As String

            While SL(positie, 1).ToUpper <> "EINDESLIP"
                'zoek 095 loonbestanden
                positie += 1

                ' AndAlso checks the length first, so short column-5 values are skipped instead of
                ' throwing.
                If SL(positie, 5).Length >= 12 AndAlso SL(positie, 5).Substring(9, 3) = "095" Then
                    'vakgfonds en tsf code
                    vakgfondsCode = ConvertToInt32(SL(positie, 5).Substring(12, 1))

                    rayonCode = ConvertToInt32(SL(positie, 1)) - 100

                    ' Column 1 minus 100 indexes LK here without the range check used in
                    ' GetGegevensBor, so a code below 101 gives an index of 0 or less.
                    If LK(4, rayonCode).Substring(27, 1) <> "T" Then
                        nieuw = New objWerknemerGegevens
                        nieuw.nummer = EmpNr
                        nieuw.woonPlaats = "Amsterdam"
                        nieuw.gemaaktOp = SL(1, 4).Substring(0, SL(1, 4).IndexOf(" "))
                        nieuw.periode = SL(1, 2)
                        nieuw.periodeDatum = SL(1, 3)
                        nieuw.sepaOverslaan = ConvertToBoolean(sociaalInformatie.nietMeenemenInSepa)
                        nieuw.naam = "St.Tijdspaarfonds"
                        ' The bank line is the fund IBAN from ResStam column 24 padded to 35
                        ' characters, followed by column 26 of the same record, then padded to 44
                        ' before going to ClieOfSepa.
                        iban = AddCharToString(ResStam(vakgfondsCode, 24), " ", 35, GeneralFunctions.StartPosition.ToEnd, 0) & ResStam(vakgfondsCode, 26)
                        ' Outside the construction sector, the payee name is changed and the
                        ' item's IBAN is set directly from ResStam column 24.
                        If sectorBouw = False Then
                            nieuw.naam = "Vakantiefonds"
                            nieuw.iban = ResStam(vakgfondsCode, 24)
                        End If
                        Getal = Val(SL(positie, 3))

                        ' Only the first matching percentage row rescales the amount, because of
                        ' Exit For.
                        For procentenIndex As Integer = 1 To 8
                            If Val(SL(positie, 4)) = AoPerc(procentenIndex, 0) Then
                                Getal = AoPerc(procentenIndex, 1) / AoPerc(procentenIndex, 0) * Getal
                                Exit For
                            End If
                        Next

                        nieuw.bedrag = Getal.ToString
                        kasStaatGegevens.nettoTotaal += Getal
                        Dim loonBestand As String = ""
                        iban = AddCharToString(iban, " ", 44, GeneralFunctions.StartPosition.ToEnd, 0)
                        ClieOfSepa(kasStaatGegevens, nieuw, iban, maakSepaBestand)

                        ' Emp(49) is used when filled; otherwise Emp(9) without dots. WG(13)
                        ' contributes its last nine characters, counted from the untrimmed length.
                        If Emp(49).Trim.Length <> 0 Then
                            loonBestand = Emp(49).Trim & " " & WG(13).Trim.Substring(WG(13).Length - 9) & " Per " & nieuw.periode
                        Else
                            'loonbestand samenstellen: woonplaats en verder nog alleen periode
                            loonBestand = Emp(9).Replace(".", "") & " " & WG(13).Trim.Substring(WG(13).Length - 9) & " Per " & nieuw.periode
                        End If

                        nieuw.omschrijving = loonBestand
                        kasStaatGegevens.listKasstaatGegevens.Add(nieuw)

                    End If
                End If
            End While


        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetGegevensBouwLonenTsf"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Looks for the wage code in characters 119–121 of Emp(12), 21, 27, 29 and 50, in that order,
    ''' and the first match wins. The matching line is returned padded to 119 characters through the
    ''' ByRef bankRegel. PadRight(122) keeps short lines from throwing; they simply do not match.
    ''' </summary>
    Private Function GetBankRegel(ByVal loonCode As String, ByRef bankRegel As String) As Boolean
        Try
            Fase = 0 : ErBnaam = ""
            If Emp(12).PadRight(122).Substring(119, 3) = loonCode Then
                bankRegel = Emp(12).PadRight(119)
                Return True
            ElseIf Emp(21).PadRight(122).Substring(119, 3) = loonCode Then
                bankRegel = Emp(21).PadRight(119)
                Return True
            ElseIf Emp(27).PadRight(122).Substring(119, 3) = loonCode Then
                bankRegel = Emp(27).PadRight(119)
                Return True
            ElseIf Emp(29).PadRight(122).Substring(119, 3) = loonCode Then
                bankRegel = Emp(29).PadRight(119)
                Return True
            ElseIf Emp(50).PadRight(122).Substring(119, 3) = loonCode Then
                bankRegel = Emp(50).PadRight(119)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetBankRegel"
            ErPres()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Adds a payment for every slip line whose wage code has a bank line in one of the Emp records
    ''' checked by GetBankRegel. The name, place and description come from that bank line, with
    ''' fallbacks to the employee data.
    ''' </summary>
    Private Sub GetGegevensOverigLoon(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal maakSepaBestand As Boolean)
        Try
            Fase = 0 : ErBnaam = ""

            'wel doorgaan?
            If chk_TweedeRekening.Checked = False And chk_BankSparen.Checked = False Then
                Exit Sub
            End If

            Dim positie As Integer = 20
            Dim loonCode As String
            Dim bankRegel As String
            Dim nieuw As objWerknemerGegevens
            While SL(positie, 1).ToUpper <> "EINDESLIP"
                loonCode = SL(positie, 1)
                bankRegel = ""
                If GetBankRegel(loonCode, bankRegel) Then

                    nieuw = New objWerknemerGegevens

                    nieuw.nummer = EmpNr
                    nieuw.periode = SL(1, 2)
                    nieuw.periodeDatum = SL(1, 3)
                    nieuw.sepaOverslaan = ConvertToBoolean(sociaalInformatie.nietMeenemenInSepa)

                    nieuw.naam = GetNaamOverig(bankRegel)
                    nieuw.woonPlaats = GetPlaatsOverig(bankRegel)

                    nieuw.gemaaktOp = SL(1, 4).Substring(0, SL(1, 4).IndexOf(" "))

                    ' The slip text passed on is column 5 from character 10, which is used when
                    ' the bank line has no description; a column shorter than 10 characters throws
                    ' here.
                    nieuw.omschrijving = GetOmschrijvingOverig(bankRegel, SL(positie, 5).Substring(10), loonCode)

                    ' Slip deductions are stored negative, so the sign is flipped to give a
                    ' positive payment: -150 becomes 150.
                    Getal = ConvertToDouble(SL(positie, 3)) * -1
                    nieuw.bedrag = Getal.ToString

                    kasStaatGegevens.nettoTotaal += Getal

                    ClieOfSepa(kasStaatGegevens, nieuw, bankRegel, maakSepaBestand)

                    kasStaatGegevens.listKasstaatGegevens.Add(nieuw)
                End If
                positie += 1
            End While
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetGegevensOverigLoon"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Creates one ordinary net-pay item for the current booking, using the net amount in SL(3,5)
    ''' and the bank line in Emp(16). It is marked NettoLoon1 so that CheckDubbeleIBAN includes it.
    ''' Each lookup that can fail has its own fallback, so one bad field does not drop the item.
    ''' </summary>
    Private Sub GetGegevensGewoonLoon(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByVal maakSepaBestand As Boolean)
        Dim nieuw As New objWerknemerGegevens

        Try
            Fase = 0 : ErBnaam = ""

            Fase = 3
            nieuw.nummer = EmpNr
            nieuw.naam = GetNaamWerknemer()
            nieuw.woonPlaats = GetWoonPlaats()
            Fase = 6
            Try
                ' The text before the first space of SL(1,4); if there is no space, a fixed
                ' fallback value is used.
                nieuw.gemaaktOp = SL(1, 4).Substring(0, SL(1, 4).IndexOf(" "))
            Catch
                'illegaal
                nieuw.gemaaktOp = "01-01-2015"
            End Try

            nieuw.periode = SL(1, 2)
            nieuw.periodeDatum = SL(1, 3)
            Fase = 9
            Try
                ' An unreadable skip setting counts as "include in SEPA".
                nieuw.sepaOverslaan = ConvertToBoolean(sociaalInformatie.nietMeenemenInSepa)
            Catch
                nieuw.sepaOverslaan = False
            End Try

            nieuw.NettoLoon1 = True

            Fase = 12
            Try
                ' The description is characters 45–74 of Emp(16) unless blank or "0". Otherwise it
                ' is the payment text plus the period when that text is longer than one character,
                ' and "Netto loon" as the last fallback, also after any error.
                If Emp(16).Substring(45, 30).Trim <> "" And Emp(16).Substring(45, 30).Trim <> "0" Then
                    Fase = 15
                    nieuw.omschrijving = Emp(16).Substring(45, 30).Trim
                Else
                    'sepa Bet info
                    Fase = 18
                    If SepaBetaalInfo.Trim.Length > 1 Then
                        nieuw.omschrijving = SepaBetaalInfo.Trim & " " & SL(1, 2)
                    Else
                        Fase = 21
                        nieuw.omschrijving = "Netto loon"
                    End If
                End If
            Catch ex As Exception
                Fase = 22
                nieuw.omschrijving = "Netto loon"
            End Try
            Fase = 23
            ' The net amount is read from row 3, column 5 of the slip.
            Getal = ConvertToDouble(SL(3, 5))
            nieuw.bedrag = Getal.ToString

            Fase = 26
            kasStaatGegevens.nettoTotaal += Getal

            Fase = 29
            Dim bankRegel As String = Emp(16)
            ClieOfSepa(kasStaatGegevens, nieuw, bankRegel, maakSepaBestand)

            Fase = 31
            kasStaatGegevens.listKasstaatGegevens.Add(nieuw)

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetGegevensGewoonLoon"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns characters 97–116 of bank line Emp(16) when the line is long enough and that part
    ''' has more than two characters after trimming; otherwise the employee's place from Emp(6).
    ''' </summary>
    Private Function GetWoonPlaats() As String
        'default = werknemer
        Try
            Fase = 0 : ErBnaam = ""
            If Emp(16).Length >= 117 Then
                If Emp(16).Substring(97, 20).Trim.Length > 2 Then
                    Return Emp(16).Substring(97, 20).Trim
                Else
                    Return Emp(6).Trim
                End If
            Else
                Return Emp(6).Trim
            End If

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetWoonPlaats"
            ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Uses characters 45–74 of the bank line when filled, then the slip text, then the description
    ''' of the wage code from GetOmschrijvingLoonCode, which may be Nothing.
    ''' </summary>
    Private Function GetOmschrijvingOverig(ByVal bankRegel As String, ByVal omschrijvingInSlip As String, ByVal loonCode As String) As String
        Dim omschrijving As String = ""
        Try
            Fase = 0 : ErBnaam = ""
            omschrijving = bankRegel.Substring(45, 30).Trim

            'indien leeg => omschrijving uit slip of bij loonCode
            If omschrijving.Length = 0 Then
                If omschrijvingInSlip.Length <> 0 Then
                    omschrijving = omschrijvingInSlip
                Else
                    'omschrijving bij loonCode ophalen.
                    omschrijving = GetOmschrijvingLoonCode(loonCode)
                End If
            End If
            Return omschrijving

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetOmschrijvingOverig"
            ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Uses characters 97–116 of the bank line, or falls back to GetWoonPlaats when they are blank.
    ''' The bank line is already padded to 119 characters by GetBankRegel, so the Substring fits.
    ''' </summary>
    Private Function GetPlaatsOverig(ByVal bankRegel As String) As String
        Dim plaats As String

        Try
            Fase = 0 : ErBnaam = ""
            plaats = bankRegel.Substring(97, 20).Trim
            If plaats.Length = 0 Then
                plaats = GetWoonPlaats()
            End If
            Return plaats

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetPlaatsNetto2"
            ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Uses characters 77–95 of the bank line as the payee name, or falls back to GetNaamWerknemer
    ''' when they are blank.
    ''' </summary>
    Private Function GetNaamOverig(ByVal bankRegel As String) As String
        Dim naam As String
        'default: werknemer naam
        Try
            Fase = 0 : ErBnaam = ""
            naam = bankRegel.Substring(77, 19).Trim
            If naam.Length = 0 Then
                naam = GetNaamWerknemer()
            End If
            Return naam

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetNaamNetto2"
            ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Uses characters 77–95 of Emp(16) when they hold more than three characters after trimming.
    ''' Otherwise it builds the name from Emp(1) and Emp(2), where Emp(2) longer than 10 characters
    ''' is split after the tenth. Underscores are removed either way, so "abcdefghijXYZ" becomes
    ''' "abcdefghij XYZ".
    ''' </summary>
    Private Function GetNaamWerknemer() As String
        Try
            Fase = 0 : ErBnaam = ""
            If Emp(16).Substring(77, 19).Trim.Length > 3 Then
                Dim naam As String = Emp(16).Substring(77, 19).Trim
                naam = naam.Replace("_", "")
                Return naam
            End If

            'naam samenstellen

            Dim naamWn As String = Emp(1).Trim

            If Emp(2).Length <= 10 Then
                naamWn = naamWn & " " & Emp(2).Trim
            End If

            If Emp(2).Length > 10 Then
                naamWn = naamWn & " " & Emp(2).Substring(0, 10).Trim & " " & Emp(2).Substring(10).Trim
            End If
            naamWn = naamWn.Replace("_", "")

            Return naamWn

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetNaamWerknemer"
            ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' True restores the OK caption, the default cursor and all three buttons; False shows a wait
    ''' text and cursor and disables them so that the run cannot be started twice.
    ''' </summary>
    Private Sub SetControls(ByVal status As Boolean)
        Try
            Fase = 0 : ErBnaam = ""
            If status Then
                cmd_Ok.Text = "&Ok"
                Me.Cursor = Cursors.Default
            Else
                cmd_Ok.Text = "Moment a.u.b."
                Me.Cursor = Cursors.WaitCursor
            End If
            cmd_Ok.Enabled = status
            cmd_Einde.Enabled = status
            cmd_Terug.Enabled = status
            ' Refresh repaints at once, because the long run that follows blocks the message loop.
            Me.Refresh()

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - SetControls"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Subtracts 100 from the wage code and looks the result up as text in LK(1, 1..100), returning
    ''' the matching LK(2) entry trimmed; wage code "105" is looked up as "5". It returns Nothing
    ''' when there is no match or the code is not numeric.
    ''' </summary>
    Private Function GetOmschrijvingLoonCode(ByVal loonCode As String) As String
        Dim asvString As String
        Dim asvCode As Integer
        Try
            Fase = 0 : ErBnaam = ""

            asvCode = Int32.Parse(loonCode) - 100
            asvString = asvCode.ToString

            For asv As Integer = 1 To 100
                If LK(1, asv).Trim = asvString Then Return LK(2, asv).Trim
            Next

            Return Nothing

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - GetOmschrijvingLoonCode"
            ErPres()
            Return Nothing
        End Try
    End Function

    Private Sub frm_06BetaalSlipPeriode_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

    Private Sub txtBoodschap_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBoodschap.Enter
        Try
            Fase = 0 : ErBnaam = ""

            ' BeginInvoke delays SelectAll until the focus change has finished, so a mouse click
            ' into the box does not undo the selection.
            Me.BeginInvoke(New Action(Sub() txtBoodschap.SelectAll()))

        Catch
            Err.Clear()
        End Try
    End Sub
    Private Sub txtBoodschap_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtBoodschap.KeyPress
        'Controleert of er leestekens gebruikt worden
        Try

            ' Quotes, commas, semicolons, backticks and tildes are blocked by replacing the typed
            ' character with Chr(0), which the TextBox ignores.
            If e.KeyChar = ControlChars.Quote Or e.KeyChar = "'"c Or e.KeyChar = ","c Or e.KeyChar = ";"c Or e.KeyChar = "`"c Or e.KeyChar = "~"c Then
                e.KeyChar = Chr(0)
            End If
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub txtBoodschap_LostFocus(sender As Object, e As System.EventArgs) Handles txtBoodschap.LostFocus
        Try
            'alleen bij wijziging opslaan
            If WG(16) <> txtBoodschap.Text Then
                ' The memo is written back to the employer record only when it changed, and any
                ' error here is ignored.
                WG(16) = txtBoodschap.Text
                SchrijfWgStam()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtBoodschap_MouseHover(sender As Object, e As EventArgs) Handles txtBoodschap.MouseHover

        Dim v As Point = Cursor.Position()

        Try
            Fase = 0 : ErBnaam = ""
            ' The tooltip is placed one and a half cursor heights below the pointer so that the
            ' cursor does not cover it, and it disappears after two seconds.
            v.Y += CInt(Me.Cursor.Size.Height * 1.5)

            ToolTip1.Show("Hier vult u een geheugensteun voor u zelf in.", Me, Me.PointToClient(v), 2000)
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtMeldNweEmp_MouseHover"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites WG(40) from the checkboxes and saves it. The first 22 characters are kept, the
    ''' eight option flags go at 22–29, and the rest from 30 on is kept. The string is then padded
    ''' with "0" to at least 43 so that the batch flag (index 37) and the exclude-name flag (index
    ''' 42) can be set.
    ''' </summary>
    Private Sub WerkWgBij()
        'verander WG(40) en bewaar hem
        Try
            ' The tail is taken before any padding, so a WG(40) shorter than 30 characters makes
            ' Substring throw and nothing is saved.
            Dim rest As String = WG(40).Substring(30)

            Dim nieuw As String = ""
            ' The eight flags are in the order that the Load handler reads them; with only
            ' LevensLoop checked this gives "10000000".
            nieuw = If(chk_LevensLoop.Checked, "1", "0") &
                    If(chk_TweedeRekening.Checked, "1", "0") &
                    If(chk_BankSparen.Checked, "1", "0") &
                    If(chk_TsfEnVakgFonds.Checked, "1", "0") &
                    If(chk_GewoonLoon.Checked, "1", "0") &
                    If(chk_KolomMaakDatum.Checked, "1", "0") &
                    If(chk_SepaBestand.Checked, "1", "0") &
                    If(chk_PrintBestandsLocatie.Checked, "1", "0")

            'opvullen
            If WG(40).Length < 22 Then
                While WG(40).Length < 22
                    WG(40) &= "0"
                End While
            End If

            ' Replacing exactly characters 22–29 keeps the other flags, such as the password and
            ' batch ones, where they are.
            WG(40) = WG(40).Substring(0, 22) & nieuw & rest

            While WG(40).Length < 43
                WG(40) &= "0"
            End While

            Dim tmpString As String = If(ChkBatch.Checked, "1", "0")
            ' VervangDeelString is given positions 38 and 43 for the flags that Load reads at
            ' indexes 37 and 42.
            WG(40) = VervangDeelString(WG(40), 38, tmpString)

            tmpString = If(chkExcludeNm.Checked, "1", "0")
            WG(40) = VervangDeelString(WG(40), 43, tmpString)

            SchrijfWgStam()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - WerkWgBij"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces accented Latin letters with plain ones, first by explicit characters, then by AscW
    ''' code. Each character maps to exactly one, so the length never changes. An empty string is
    ''' returned as is, and after an exception the part built so far is returned.
    ''' </summary>
    Private Function Diakriet(ByVal x As String) As String
        Dim temp As String = ""
        Dim i As Integer
        Dim inChar As String
        Dim c As Integer

        Try
            temp = ""

            If x.Length > 0 Then
                temp = ""
                For i = 0 To x.Length - 1
                    inChar = x.Substring(i, 1)

                    If inChar = "č" Then
                        temp = temp & "c"
                    ElseIf inChar = "ď" Then
                        temp = temp & "d"
                    ElseIf inChar = "ě" Then
                        temp = temp & "e"
                    ElseIf inChar = "ľ" Then
                        temp = temp & "l"
                    ElseIf inChar = "ň" Then
                        temp = temp & "n"
                    ElseIf inChar = "ǒ" Then
                        temp = temp & "o"
                    ElseIf inChar = "ř" Then
                        temp = temp & "r"
                    ElseIf inChar = "š" Then
                        temp = temp & "s"
                    ElseIf inChar = "ť" Then
                        temp = temp & "t"
                    ElseIf inChar = "ž" Then
                        temp = temp & "z"
                    ElseIf inChar = "Č" Then
                        temp = temp & "C"
                    ElseIf inChar = "Ď" Then
                        temp = temp & "D"
                    ElseIf inChar = "Ě" Then
                        temp = temp & "E"
                    ElseIf inChar = "Ľ" Then
                        temp = temp & "L"
                    ElseIf inChar = "Ǒ" Then
                        temp = temp & "O"
                    ElseIf inChar = "Ř" Then
                        temp = temp & "R"
                    ElseIf inChar = "Š" Then
                        temp = temp & "S"
                    ElseIf inChar = "Ť" Then
                        temp = temp & "T"
                    ElseIf inChar = "Ž" Then
                        temp = temp & "Z"
                    Else
                        ' AscW gives the UTF-16 code; 192–255 cover the Latin-1 accented letters
                        ' and 256–383 Latin Extended-A, and each is mapped to its base letter.
                        c = AscW(inChar)
                        If (c >= 224 And c <= 229) Or c = 257 Or c = 259 Or c = 261 Then
                            temp = temp & "a"
                        ElseIf (c >= 192 And c <= 197) Or c = 256 Or c = 258 Or c = 260 Then
                            temp = temp & "A"
                        ElseIf (c = 231) Or c = 263 Or c = 265 Or c = 267 Or c = 269 Then
                            temp = temp & "c"
                        ElseIf (c = 199) Or c = 262 Or c = 264 Or c = 266 Or c = 268 Then
                            temp = temp & "C"
                        ElseIf (c = 271) Or c = 273 Then
                            temp = temp & "d"
                        ElseIf (c = 270) Or c = 272 Then
                            temp = temp & "D"
                        ElseIf (c >= 232 And c <= 235) Or c = 275 Or c = 277 Or c = 279 Or c = 281 Or c = 283 Or c = 101 Then
                            temp = temp & "e"
                        ElseIf (c >= 200 And c <= 203) Or c = 274 Or c = 276 Or c = 278 Or c = 280 Or c = 282 Then
                            temp = temp & "E"
                        ElseIf c = 285 Or c = 287 Or c = 289 Or c = 291 Then
                            temp = temp & "g"
                        ElseIf c = 284 Or c = 286 Or c = 288 Or c = 290 Then
                            temp = temp & "G"
                        ElseIf c = 293 Or c = 295 Then
                            temp = temp & "h"
                        ElseIf c = 292 Or c = 294 Then
                            temp = temp & "H"
                        ElseIf (c >= 236 And c <= 239) Or c = 297 Or c = 299 Or c = 301 Or c = 303 Or c = 305 Then
                            temp = temp & "i"
                        ElseIf (c >= 204 And c <= 207) Or c = 296 Or c = 298 Or c = 300 Or c = 302 Or c = 304 Then
                            temp = temp & "I"
                        ElseIf c = 309 Then
                            temp = temp & "j"
                        ElseIf c = 308 Then
                            temp = temp & "J"
                        ElseIf c = 311 Or c = 312 Then
                            temp = temp & "k"
                        ElseIf c = 310 Then
                            temp = temp & "K"
                        ElseIf c = 314 Or c = 316 Or c = 318 Or c = 320 Or c = 322 Then
                            temp = temp & "l"
                        ElseIf c = 313 Or c = 315 Or c = 317 Or c = 319 Or c = 321 Then
                            temp = temp & "L"
                        ElseIf c = 241 Or c = 324 Or c = 326 Or c = 328 Or c = 331 Then
                            temp = temp & "n"
                        ElseIf c = 209 Or c = 323 Or c = 325 Or c = 327 Or c = 330 Then
                            temp = temp & "N"
                        ElseIf (c >= 242 And c <= 246) Or c = 248 Or c = 333 Or c = 335 Or c = 337 Then
                            temp = temp & "o"
                        ElseIf (c >= 210 And c <= 214) Or c = 216 Or c = 332 Or c = 334 Or c = 336 Then
                            temp = temp & "O"
                        ElseIf c = 341 Or c = 343 Or c = 345 Then
                            temp = temp & "r"
                        ElseIf c = 340 Or c = 342 Or c = 344 Then
                            temp = temp & "R"
                        ElseIf c = 347 Or c = 349 Or c = 351 Or c = 353 Then
                            temp = temp & "s"
                        ElseIf c = 346 Or c = 348 Or c = 350 Or c = 352 Then
                            temp = temp & "S"
                        ElseIf c = 355 Or c = 357 Or c = 359 Then
                            temp = temp & "t"
                        ElseIf c = 354 Or c = 356 Or c = 358 Then
                            temp = temp & "T"
                        ElseIf (c >= 249 And c <= 252) Or c = 361 Or c = 363 Or c = 365 Or c = 367 Or c = 369 Or c = 371 Then
                            temp = temp & "u"
                        ElseIf (c >= 217 And c <= 220) Or c = 360 Or c = 362 Or c = 364 Or c = 366 Or c = 368 Or c = 370 Then
                            temp = temp & "U"
                        ElseIf c = 373 Then
                            temp = temp & "w"
                        ElseIf c = 372 Then
                            temp = temp & "W"
                        ElseIf c = 253 Or c = 255 Or c = 375 Then
                            temp = temp & "y"
                        ElseIf c = 221 Or c = 376 Or c = 374 Then
                            temp = temp & "Y"
                        ElseIf c = 378 Or c = 380 Or c = 382 Then
                            temp = temp & "z"
                        ElseIf c = 377 Or c = 379 Or c = 381 Then
                            temp = temp & "Z"
                        ElseIf c = 230 Then
                            temp = temp & "a"
                        ElseIf c = 156 Or c = 339 Then
                            temp = temp & "o"
                        ElseIf c = 307 Then
                            temp = temp & "y"
                        ElseIf c = 223 Then
                            temp = temp & "s"
                        ElseIf c = 198 Then
                            temp = temp & "A"
                        ElseIf c = 140 Or c = 338 Then
                            temp = temp & "O"
                        ElseIf c = 306 Then
                            temp = temp & "Y"
                        Else
                            ' Any character not matched above is copied unchanged.
                            temp = temp & inChar


                        End If
                    End If
                Next
            Else
                temp = x
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - Diakriet"
            ErPres()
        End Try
        Return temp

    End Function

    ''' <summary>
    ''' When the box is checked, the employer IBAN and name are checked first. The SEPA-only
    ''' controls are then enabled to match the box, and unchecking clears the payment date.
    ''' </summary>
    Private Sub chk_SepaBestand_CheckedChanged(sender As Object, e As EventArgs) Handles chk_SepaBestand.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""

            'check vooraf
            If chk_SepaBestand.Checked = True Then

                ' WG(11) is padded to 34 characters and trimmed before CheckIban, so a short or
                ' empty IBAN is tested instead of throwing.
                Dim testIban As String = AddCharToString(WG(11), " ", 34, GeneralFunctions.StartPosition.ToEnd).Trim()

                If CheckIban(testIban) = False Then
                    MessageBox.Show("Het IBAN van de werkgever is niet geldig. U kunt geen Sepa-bestand maken.",
                                    "Controle voor Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Unchecking fires this handler again with the box off, and that run disables
                    ' the SEPA controls and clears the date, so Exit Sub is enough here.
                    chk_SepaBestand.Checked = False
                    Exit Sub
                End If

                ' naam gelijktrekken met het schrijven van het sepabestand
                Dim naamTestSepa As String = ""
                ' The same name choice as in MaakHetSepaBestand: WG(48) unless blank or "0",
                ' otherwise WG(1).
                If WG(48).Trim <> "" And WG(48) <> "0" Then
                    naamTestSepa = WG(48).Trim
                Else
                    naamTestSepa = WG(1).Trim
                End If

                ' Without a name, the handler returns with the box still checked and the SEPA
                ' controls left in their earlier enabled state.
                If naamTestSepa = "" Then
                    MessageBox.Show("Vul de naam van de werkgever in. U kunt nu geen sepa maken.",
                                    "Controle voor Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

            End If

            'enabled disables
            lbl_BetaalDatum.Enabled = chk_SepaBestand.Checked
            ' The date box, the date picker, the print-location option, the SEPA text, batch
            ' booking and exclude-name are usable only together with the SEPA file.
            lgs_BetaalDatum.Enabled = chk_SepaBestand.Checked
            DtpPerDatum.Enabled = chk_SepaBestand.Checked
            chk_PrintBestandsLocatie.Enabled = chk_SepaBestand.Checked
            lblSepatekst.Enabled = chk_SepaBestand.Checked
            TxtSepatekst.Enabled = chk_SepaBestand.Checked
            ChkBatch.Enabled = chk_SepaBestand.Checked
            chkExcludeNm.Enabled = chk_SepaBestand.Checked

            If chk_SepaBestand.Checked = False Then
                lgs_BetaalDatum.Reset()
            End If
            lgs_BetaalDatum.Focus()

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - chk_SepaBestand_CheckedChanged"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' When the calendar closes, the handler is attached again and called once directly, so the
    ''' date finally chosen is copied into the date box.
    ''' </summary>
    Private Sub DtpPerDatum_CloseUp(sender As Object, e As EventArgs) Handles DtpPerDatum.CloseUp
        Try
            AddHandler DtpPerDatum.ValueChanged, AddressOf Me.DtpPerDatum_ValueChanged
            DtpPerDatum_ValueChanged(sender, EventArgs.Empty)

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - DtpPerDatum_CloseUp"
            ErPres()
        End Try
    End Sub

    Private Sub DtpPerDatum_DropDown(sender As Object, e As EventArgs) Handles DtpPerDatum.DropDown
        Try
            ' While dropped down, ValueChanged does not reach the handler; CloseUp adds it back and
            ' copies the chosen date into the date box.
            RemoveHandler DtpPerDatum.ValueChanged, AddressOf Me.DtpPerDatum_ValueChanged
        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - DtpPerDatum_DropDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the picker's date into lgs_BetaalDatum as dd/mm/yyyy and into the shared Oude.
    ''' </summary>
    Private Sub DtpPerDatum_ValueChanged(sender As Object, e As EventArgs) Handles DtpPerDatum.ValueChanged
        Try
            Fase = 0 : ErBnaam = ""

            Fase = 1
            ErBnaam = DtpPerDatum.Text

            Fase = 3
            Dim verwDate As Date = DtpPerDatum.Value

            'datums formatteren voor veld en variable
            Fase = 5
            ' "00" pads day and month to two digits, so day 5 and month 3 give "05/03/" followed
            ' by the year; the year keeps all its digits.
            Dim dag As String = Format(verwDate.Day, "00")
            Dim maand As String = Format(verwDate.Month, "00")
            Dim jaar As String = Format(verwDate.Year, "00")

            Oude = dag & "/" & maand & "/" & jaar
            Fase = 7
            lgs_BetaalDatum.Text = Oude

        Catch ex As Exception
            ErModule = "Kasstaat - frm_BetaalSlipPeriode - DtpPerDatum.ValueChanged"
            ErPres()
        End Try
    End Sub

End Class
