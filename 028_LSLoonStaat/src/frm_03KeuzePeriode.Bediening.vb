' Lets the user choose which periods a payroll statement covers: all periods, a range of period
' numbers, or a date range, plus report options. Printing builds an objLoonStaatPrint, checks the
' settings and periods, fills in employee data, drops empty employees, sorts them, and can write a
' CSV file before passing the object to frm_03PrintLoonStaat. The handlers share module-level
' flags such as LSperiodeKeuze, keuzePeriode, keuzeTijdvak, alleWerkNemers and geenSlips. Load
' reads stored settings with GetParameters, and Terug and Printen save them with SetParameters.
' Every handler first sets Fase to 0 and clears ErBnaam, and on an exception it puts its own name
' in ErModule before calling ErPres.
Imports SelnoDor


Partial Public Class frm_03KeuzePeriode
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared here with WithEvents so handlers can be attached to it; lbl_LoonstaatLogiSal_Click
    ''' flips its Checked state.
    ''' </summary>
    Friend WithEvents chk_LoonstaatLogiSal As CheckBox

    ''' <summary>
    ''' Closes the employee-choice form before this one, and does not save settings, unlike
    ''' cmd_Terug.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        'Einde programma.

        Try

            Fase = 0
            ErBnaam = ""

            'Sluit Forms.
            CloseForm("frm_03KiesWerkNemer")
            ' Closing raises FormClosing, which sets frm_03KiesWerkNemer visible again unless
            ' quitingApplication is True.
            Me.Close()

        Catch ex As Exception

            ErModule = "LoonStaat - frm_03KeuzePeriode - cmd_Einde_Click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Saves settings with SetParameters(False) and ignores its result, whereas printing passes
    ''' True and stops on a False result.
    ''' </summary>
    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        'De vorige form.

        Try

            Fase = 0
            ErBnaam = ""

            'Bewaar instellingen.
            SetParameters(False)

            'Sluit Forms.
            Me.Close()

        Catch ex As Exception

            ErModule = "LoonStaat - frm_03KeuzePeriode - cmd_Terug_Click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Undoes the busy state that cmd_Printen_Click sets; that handler also calls this method
    ''' directly on each early exit so the buttons work again.
    ''' </summary>
    Private Sub frm_03KeuzePeriode_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        'Print button activeren.

        Try
            ' The ampersand restores the Alt+P shortcut, which the end of printing removes by
            ' setting the text to "Printen".
            cmd_Printen.Text = "&Printen"
            cmd_Printen.Enabled = True
            cmd_Terug.Enabled = True
            cmd_Einde.Enabled = True
            Cursor = Cursors.Default
            Refresh()
        Catch ex As Exception

            ErModule = "LoonStaat - frm_03KeuzePeriode - Activated"
            ErPres()

        End Try

    End Sub

    Private Sub frm_03KeuzePeriode_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            Fase = 0
            ErBnaam = ""

            ' When the application is not quitting, the previous form is shown again, so Terug
            ' returns the user to it.
            If quitingApplication = False Then
                'Toon de home.
                frm_03KiesWerkNemer.Visible = True
            End If

        Catch ex As Exception

            ErModule = "LoonStaat - frm_03KeuzePeriode - frm_03KeuzePeriode_FormClosing"
            ErPres()

        End Try

    End Sub

    Private Sub frm_03KeuzePeriode_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'Toets waarden.

        Try

            Fase = 0
            ErBnaam = ""

            ' Enter is turned into a Tab keystroke so it moves focus to the next control; setting
            ' Handled stops the Enter from being processed further.
            If e.KeyCode = Keys.Enter Then
                'Erop af.
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                'Roep de help aan.
                Help.ShowHelp(Me, "https://support.example/kennisbank/loonstaat")
            End If

        Catch ex As Exception

            ErModule = "LoonStaat - frm_03KeuzePeriode - frm_Keydown"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Sets up tooltips, caption and title, then reads the stored parameters last so they apply
    ''' after the resets above them.
    ''' </summary>
    Private Sub frm_03KeuzePeriode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Diverse settings bepalen.

        Try

            Fase = 0
            ErBnaam = ""

            'Geef de tooltips
            SetToolTips()

            'Bepaal de caption en label
            Me.Text = formCaption.Trim + " " & WgNr
            ' The caption is formCaption trimmed, a space and WgNr; for example, "Loonstaat " and
            ' "123" give "Loonstaat 123".
            lbl_FormTitle.Text = labelTekst

            'Reset het totalenkeuze.
            If alleWerkNemers = False Then alleenTotalenWerkgever = False

            'Inlezen parameters.
            GetParameters()


        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-frm_03KeuzePeriode_Load"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Switches the range inputs between the all-periods state (everything cleared and disabled)
    ''' and the choose-a-range state (everything enabled).
    ''' </summary>
    Private Sub SetControls(AllePeriodes As Boolean)
        'instellen controls

        Try

            Fase = 0
            ErBnaam = ""

            'Reset all values
            If AllePeriodes = True Then
                ' Focus moves to the print button first, so it does not stay on an input that is
                ' about to be disabled.
                cmd_Printen.Focus()
                rdb_Periode.Checked = False
                rdb_Tijdvak.Checked = False
                lgs_PeriodeVan.Reset()
                lgs_PeriodeTM.Reset()
                lgs_TijdvakVan.Reset(False)
                lgs_TijdvakTM.Reset(False)
            End If

            'Enable/Disable.
            rdb_Periode.Enabled = Not AllePeriodes
            rdb_Tijdvak.Enabled = Not AllePeriodes
            lgs_PeriodeVan.Enabled = Not AllePeriodes
            lgs_PeriodeTM.Enabled = Not AllePeriodes
            lgs_TijdvakVan.Enabled = Not AllePeriodes
            lgs_TijdvakTM.Enabled = Not AllePeriodes

            ' When AllePeriodes is False, checking rdb_Periode raises rdb_Periode_CheckedChanged,
            ' which fills the period range at once; if it is already checked, no event fires.
            rdb_Periode.Checked = Not AllePeriodes


        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-SetControls"
            ErPres()

        End Try

    End Sub

    Private Sub chk_AllePeriodes_CheckedChanged(sender As Object, e As EventArgs) Handles chk_AllePeriodes.CheckedChanged
        'Alle periodes gekozen?

        Try

            Fase = 0
            ErBnaam = ""

            ' LSperiodeKeuze is the inverse of the checkbox: True means the user picks a range.
            LSperiodeKeuze = Not chk_AllePeriodes.Checked
            SetControls(chk_AllePeriodes.Checked)

        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-chk_AllePeriodes_CheckedChanged"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Choosing period numbers fills the range from 1 to WG(27) and clears and disables the
    ''' date-range inputs, so only one kind of range is filled at a time.
    ''' </summary>
    Private Sub rdb_Periode_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_Periode.CheckedChanged
        'Periode.

        Try

            Fase = 0
            ErBnaam = ""

            If rdb_Periode.Checked = True Then
                keuzePeriode = True
                lgs_PeriodeVan.AddValue(1)
                lgs_PeriodeTM.AddValue(WG(27))
                lgs_PeriodeVan.Enabled = True
                lgs_PeriodeTM.Enabled = True
                lgs_TijdvakVan.Reset(False)
                lgs_TijdvakVan.Enabled = False
                lgs_TijdvakTM.Reset(False)
                lgs_TijdvakTM.Enabled = False

                lgs_PeriodeVan.Focus()
            Else
                ' The flag is also cleared whenever the button is unchecked, including by
                ' SetControls.
                keuzePeriode = False
            End If

        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-rdb_Periode_CheckedChanged"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Choosing a date range sets it from "01/01" to the first five characters of WG(28), and
    ''' clears and disables the period-number inputs.
    ''' </summary>
    Private Sub rdb_Tijdvak_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_Tijdvak.CheckedChanged
        'Tijdvak.

        Try

            Fase = 0
            ErBnaam = ""

            If rdb_Tijdvak.Checked = True Then
                keuzeTijdvak = True
                lgs_TijdvakVan.AddValue("01/01", False)
                ' Substring(0, 5) throws if WG(28) has fewer than five characters; the catch below
                ' then reports it.
                lgs_TijdvakTM.AddValue(WG(28).Substring(0, 5), False)
                lgs_TijdvakVan.Enabled = True
                lgs_TijdvakTM.Enabled = True
                lgs_PeriodeVan.Reset()
                lgs_PeriodeVan.Enabled = False
                lgs_PeriodeTM.Reset()
                lgs_PeriodeTM.Enabled = False

                lgs_TijdvakVan.Focus()
            Else
                keuzeTijdvak = False
            End If

        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-rdb_Tijdvak_CheckedChanged"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Builds the report data step by step; each failing check puts the buttons back through the
    ''' Activated handler and leaves.
    ''' </summary>
    Private Sub cmd_Printen_Click(sender As Object, e As EventArgs) Handles cmd_Printen.Click
        'Create de printgegevens.

        Dim LoonStaatPrint As New objLoonStaatPrint

        Try

            Fase = 0
            ErBnaam = ""

            'Reset de inclusief AanG en template onderhoud wordt altijd inclusief.
            InclAant = False
            ' geenSlips is cleared so that only GetGegevensEenWerkNemer can set it during this
            ' run; it is tested after that call.
            geenSlips = False

            'Button temporair uitschakelen.
            cmd_Printen.Text = "Moment a.u.b."
            ' These stay disabled until the form is activated again or a check refuses.
            cmd_Printen.Enabled = False
            cmd_Terug.Enabled = False
            cmd_Einde.Enabled = False

            'Wachten.
            Cursor = Cursors.WaitCursor
            Refresh()

            'Lees hier het personeels bestand.
            LeesEmpDex()

            'Aantal werknemers bepalen tbv progress bar.
            If alleWerkNemers = True Then
                ' The progress bar is used only when all employees are printed, and its maximum is
                ' EmpLaatste + 2.
                ProgressBar1.Maximum = EmpLaatste + 2
                ProgressBar1.Minimum = 0
                ProgressBar1.Visible = True
            End If

            'Bewaar instellingen.
            Refresh()
            ' SetParameters(True) saves the settings and returns False to abort printing.
            If SetParameters(True) = False Then frm_03KeuzePeriode_Activated(Me, EventArgs.Empty) : Exit Sub

            'Periode bepalingen.
            If PeriodeChecks() = False Then frm_03KeuzePeriode_Activated(Me, EventArgs.Empty) : Exit Sub

            'SET -> report titel.
            LoonStaatPrint.reportTitle = formCaption
            ' The timestamp is today's short date followed by the current short time, for example
            ' "geprint: 05-03-2024 14:30" in a Dutch culture.
            LoonStaatPrint.printTijd = "geprint: " + DateTime.Today.ToShortDateString + " " + DateTime.Now.ToShortTimeString
            LoonStaatPrint.werkGeverNaam = WgNr + " " + WG(1)
            LoonStaatPrint.periodeString = CreatePeriodeString()

            'Kies het soort medewerker rapport.
            'Soort rapport.

            'Wat is er aan de hand?
            If alleenTotalenAlleLooncodes = True Then
                'Alleen Totalen alle looncodes
                GetTotalenAlleLooncodes(LoonStaatPrint)
                ' The totals-only report is handled entirely by GetTotalenAlleLooncodes, so none
                ' of the steps below run for it.
                Exit Sub
            End If
            If blokLooncodes = True Then
                Dim frm_03LoonCodes As New frm_03LoonCodes
                frm_03LoonCodes.LoonStaatPrint = LoonStaatPrint
                ' The dialog works on the same print object; on OK its version replaces the local
                ' one, and on any other result printing stops.
                If frm_03LoonCodes.ShowDialog() = DialogResult.OK Then
                    'Haal de data op.
                    LoonStaatPrint = frm_03LoonCodes.LoonStaatPrint
                Else
                    frm_03KeuzePeriode_Activated(Me, EventArgs.Empty) : Exit Sub
                End If
            End If
            ' GetReserveringHeaders fills the reserveringHeaders collection of the print object in
            ' place.
            If blokReserveringen = True Then
                'Is het nodig om de reserveringenslijst te maken.
                GetReserveringHeaders(LoonStaatPrint.reserveringHeaders)
            End If

            'Data werknemer en werknemer totalen alle looncodes ophalen.
            If alleWerkNemers = True Then
                'Alle werknemers
                GetGegevensAlleWerkNemers(LoonStaatPrint)
            Else
                'Alleen een werknemer.
                GetGegevensEenWerkNemer(LoonStaatPrint)
                'Was de keuze tussen looncodes niet gemaakt dan stoppen.
                If geenSlips = True Then frm_03KeuzePeriode_Activated(Me, EventArgs.Empty) : Exit Sub
            End If

            'Verwijder de lege werknemers.
            VerwijderLegeWerknemers(LoonStaatPrint)

            'Sorteer de werknemers lijst op gekozen volgorde.
            If GeneralFunctions.instellingen.werkNemerVolgorde = "1" Then
                'Alphabetisch.
                LoonStaatPrint.listLoonStaatWerknemer = LoonStaatPrint.listLoonStaatWerknemer.OrderBy(Function(x) x.achterNaam).ToList
            Else
                'Op personeelsNummer
            End If

            'Stoppen als er geen data is.
            If LoonStaatPrint.listLoonStaatWerknemer.Count = 0 Then
                ' This check comes after empty employees are removed and the list is sorted, so a
                ' non-empty selection can still end here.
                MessageBox.Show("Geen data om te printen", GeneralFunctions.applicationTitle,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                ProgressBar1.Visible = False
                frm_03KeuzePeriode_Activated(Me, EventArgs.Empty) : Exit Sub
            End If

            'Is er een ascii bestand gevraagd.
            If chk_AsciiBestand.Checked = True Then
                'Maak het Ascii - csv bestand.
                If CreateCsvBestand(LoonStaatPrint) = False Then
                    'Er kwam een fout van een bestand.
                    frm_03KeuzePeriode_Activated(Me, EventArgs.Empty) : Exit Sub
                End If
            End If

            'Data verzet een form met gegevens.
            Dim LoonStaatPrintBestand As New frm_03PrintLoonStaat
            ' The filled object is handed to the print form, which is shown after the progress bar
            ' is set to its maximum.
            LoonStaatPrintBestand.SetLoonStaatPrint = LoonStaatPrint

            'Doorloop naar het einde.
            ProgressBar1.Value = ProgressBar1.Maximum

            'Print herstellen.
            LoonStaatPrintBestand.Show()
            ' The cursor is restored and this form is hidden rather than closed, so FormClosing
            ' does not run and the employee form is not shown yet.
            Cursor = Cursors.Default
            cmd_Printen.Text = "Printen"
            ProgressBar1.Visible = False
            Visible = False
            ProgressBar1.Visible = False

        Catch ex As Exception

            ' Errors from any step, including the data routines called above, end up here.
            ErModule = "LoonStaat-frm_03KeuzePeriode-cmd_Printen_Click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Clicking the label toggles its checkbox, so the label acts like part of the box.
    ''' </summary>
    Private Sub lbl_TotaalLijst_Click(sender As Object, e As EventArgs)
        'Totaal lijst.

        Try

            Fase = 0
            ErBnaam = ""

            chk_TotaalLijst.Checked = Not chk_TotaalLijst.Checked

        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-lbl_TotaalLijst_Click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Toggles the CSV export option that cmd_Printen_Click checks before showing the print form.
    ''' </summary>
    Private Sub lbl_AsciiBestand_Click(sender As Object, e As EventArgs)
        'Ascii bestand.

        Try

            Fase = 0
            ErBnaam = ""

            chk_AsciiBestand.Checked = Not chk_AsciiBestand.Checked

        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-lbl_AsciiBestand_Click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Same toggle pattern, for the statutory statement option.
    ''' </summary>
    Private Sub lbl_LoonstaatWettelijk_Click(sender As Object, e As EventArgs)
        'Wettelijke loonstaat.

        Try

            Fase = 0
            ErBnaam = ""

            chk_LoonstaatWettelijk.Checked = Not chk_LoonstaatWettelijk.Checked

        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-lbl_LoonstaatWettelijk_Click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Toggles chk_LoonstaatLogiSal, the checkbox declared at the top of this part of the class.
    ''' </summary>
    Private Sub lbl_LoonstaatLogiSal_Click(sender As Object, e As EventArgs)
        'LogiSal loonstaat.

        Try

            Fase = 0
            ErBnaam = ""

            chk_LoonstaatLogiSal.Checked = Not chk_LoonstaatLogiSal.Checked

        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-lbl_LoonstaatLogiSal_Click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Same toggle pattern, for the deductions specification.
    ''' </summary>
    Private Sub lbl_SpecificatiInhoudingen_Click(sender As Object, e As EventArgs)
        'Specificatie inhoudingen.

        Try

            Fase = 0
            ErBnaam = ""

            chk_SpecificatieInhoudingen.Checked = Not chk_SpecificatieInhoudingen.Checked

        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-lbl_SpecificatiInhoudingen_Click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Same toggle pattern, for the employer premiums specification.
    ''' </summary>
    Private Sub lbl_SpecificatiePremiesWg_Click(sender As Object, e As EventArgs)
        'Specificatie premies werkgever.

        Try

            Fase = 0
            ErBnaam = ""

            chk_SpecificatiePremiesWg.Checked = Not chk_SpecificatiePremiesWg.Checked

        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-lbl_SpecificatiePremiesWg_Click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Same toggle pattern, for the miscellaneous option.
    ''' </summary>
    Private Sub lbl_Diversen_Click(sender As Object, e As EventArgs)
        'Diversen.

        Try

            Fase = 0
            ErBnaam = ""

            chk_Diversen.Checked = Not chk_Diversen.Checked

        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-lbl_Diversen_Click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Same toggle pattern, for the wage codes option.
    ''' </summary>
    Private Sub lbl_LoonCodes_Click(sender As Object, e As EventArgs)
        'Looncodes.

        Try

            Fase = 0
            ErBnaam = ""

            chk_LoonCodes.Checked = Not chk_LoonCodes.Checked

        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-lbl_LoonCodes_Click"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' The last label toggle; its ErModule text names this handler so that an error report points
    ''' here.
    ''' </summary>
    Private Sub lbl_Reserveringen_Click(sender As Object, e As EventArgs)
        'Reserveringen.

        Try

            Fase = 0
            ErBnaam = ""

            chk_Reserveringen.Checked = Not chk_Reserveringen.Checked

        Catch ex As Exception

            ErModule = "LoonStaat-frm_03KeuzePeriode-lbl_Reserveringen_Click"
            ErPres()

        End Try

    End Sub


End Class
