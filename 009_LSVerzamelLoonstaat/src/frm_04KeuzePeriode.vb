' Lets the user choose whether the collected payroll statement covers the whole year, a range of
' payroll periods or a date range, with an optional department filter, and then builds it. On
' print, each employee in EmpDex is read through LeesEmpStam. Their booking slips are read one by
' one with LeesBoeking, filtered by period or date and by department, and summed into an
' objVerzamelLoonStaatData that is added to the print object. Totals are then computed, optionally
' written to a semicolon-separated file, and the result is handed to frm_04Print. State is shared
' through module-level variables such as VLperiodeKeuze, keuzePeriode, keuzeTijdvak, periodeVan,
' tijdvakVan, afdeling, Emp, SL and WG, so the checkbox and radio handlers must have set them
' before printing.
Option Explicit On
Imports System.IO
Imports SelnoDor.GeneralFunctions

Public Class frm_04KeuzePeriode
    ''' <summary>
    ''' Counts slips after which the employee's running part-time sum is above zero; GetSlipGegevens
    ''' increments it across all employees, and nothing in this class resets it.
    ''' </summary>
    Dim PTx As Integer


    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            ' Each routine in this class clears Fase and ErBnaam on entry, and sets ErModule to
            ' its own name just before ErPres in its Catch.
            Fase = 0 : ErBnaam = ""
            quitingApplication = True
            ' The employer selection form is closed before this one, and quitingApplication makes
            ' FormClosing skip showing that form again.
            CloseForm("frm_04KiesWerkgever")
            Me.Close()
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - cmd_Einde_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' quitingApplication is left unset here, so FormClosing makes frm_04KiesWerkgever
            ' visible again.
            Me.Close()
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat-frm_04KeuzePeriode-cmd_Terug_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Printen_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Printen.Click
        Dim verzamelLoonstaatPrint As New objVerzamelLoonstaatPrint

        Try
            Fase = 0 : ErBnaam = ""
            ' PeriodeChecks shows its own message and focuses the offending field, so a failed
            ' check just stops here.
            If Not PeriodeChecks() Then Exit Sub
            ' The buttons stay disabled and the wait cursor stays on while employees are
            ' processed; both the cancelled-file path and the normal end below restore them.
            Me.cmd_Printen.Enabled = False
            Me.cmd_Terug.Enabled = False
            Me.cmd_Einde.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()
            verzamelLoonstaatPrint.reportTitle = "Verzamelloonstaat " & ditJaar
            verzamelLoonstaatPrint.printTijd = "geprint: " & Date.Today.ToShortDateString & " " & DateTime.Now.ToShortTimeString
            verzamelLoonstaatPrint.werkGeverNaam = WgNr & " " & WG(1)
            verzamelLoonstaatPrint.loonHeffingsNummer = WG(12)
            ' A whole-year run keeps this single-space period line, because neither radio button
            ' is checked in that mode.
            periodeRegel = " " : verzamelLoonstaatPrint.periodeRegel = " "
            ' A whole-year run starts at period 0, whatever period an earlier run started at.
            periodeVan = 0
            If rdb_Periode.Checked Then
                periodeVan = lgs_PeriodeVan.GetalAsInteger
                periodeTM = lgs_PeriodeTM.GetalAsInteger
                periodeRegel = "Dagen en bedragen betreffen periode " & periodeVan & " t/m " & periodeTM
                verzamelLoonstaatPrint.periodeRegel = "Dagen en bedragen betreffen periode " & periodeVan & " t/m " & periodeTM
            ElseIf rdb_Tijdvak.Checked Then
                ' The day/month from the field is combined with ditJaar, so "01/04" becomes
                ' "01/04/" plus the year, and the parsed date lands in tijdvakVan for
                ' PeriodeCheck.
                ConvertToDate(lgs_TijdvakVan.DatumAsDagMaand & "/" & ditJaar, tijdvakVan, "00/00/0000", False, "")
                ConvertToDate(lgs_TijdvakTM.DatumAsDagMaand & "/" & ditJaar, tijdvakTM, "00/00/0000", False, "")
                periodeRegel = "Dagen en bedragen betreffen tijdvak van " & tijdvakVan & " t/m " & tijdvakTM
                verzamelLoonstaatPrint.periodeRegel = "Dagen en bedragen betreffen tijdvak van " & tijdvakVan & " t/m " & tijdvakTM
            End If
            ' The department number is the text before the first space, which matches the items
            ' built in Load: "12 Name" gives 12. An empty box gives 0, meaning no department
            ' filter.
            If cbo_Afdeling.Text.Length <> 0 Then afdeling = ConvertToInt32(cbo_Afdeling.Text.Substring(0, cbo_Afdeling.Text.IndexOf(" "))) Else afdeling = 0
            asciiExcel = chk_AsciiExcel.Checked
            If asciiExcel Then
                ' A cancelled save dialog returns an empty name, so the run is abandoned before
                ' any employee is read.
                asciiExcelBestand = GetFileName()
                If asciiExcelBestand.Length = 0 Then
                    Me.Cursor = Cursors.Default
                    Me.cmd_Printen.Enabled = True
                    Me.cmd_Terug.Enabled = True
                    Me.cmd_Einde.Enabled = True
                    Exit Sub
                End If
            End If
            ' VLperiodeKeuze is false in whole-year mode. Only then is the part-time factor
            ' described as hours worked divided by the hours of the full year.
            If Not VLperiodeKeuze Then MessageBox.Show("LogiSal berekent de PTfactor door het totaal aantal gewerkte uren" & System.Environment.NewLine & _
                        "te delen door het aantal uren dat gewerkt had moeten worden in het" & System.Environment.NewLine & _
                        "hele jaar." & System.Environment.NewLine & _
                        "Deze methode is geschikt voor de pensioengegevens." & System.Environment.NewLine & _
                        "Dit kan afwijken van boeking en loonstaat.", _
                        "LogiSal DN", MessageBoxButtons.OK, MessageBoxIcon.Information) _
            Else MessageBox.Show("U kiest niet voor het hele jaar. " & System.Environment.NewLine & _
                            "LogiSal print nu geen einddatum en " & System.Environment.NewLine & _
                             "berekent geen parttimefactor.", _
                        "LogiSal DN", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Each EmpDex entry starts with the four-character employee number; GetGegevens
            ' derives EmpNr again from the same entry.
            For i As Integer = 1 To EmpLaatste
                EmpNr = EmpDex(i).Substring(0, 4)
                GetGegevens(verzamelLoonstaatPrint, i)
            Next i
            ' Totals are computed only after every employee has been added, because BerekenTotalen
            ' sums over listData.
            BerekenTotalen(verzamelLoonstaatPrint)
            If asciiExcel Then
                GegevensNaarBestand(verzamelLoonstaatPrint)
            End If
            ' The print form gets the filled object and is shown non-modally. This form is hidden
            ' rather than closed, so FormClosing does not run at this point.
            Dim frm As New frm_04Print With {.SetVerzamelLoonstaatPrint = verzamelLoonstaatPrint}
            frm.Show()
            Me.Cursor = Cursors.Default
            Me.cmd_Printen.Enabled = True
            Me.cmd_Terug.Enabled = True
            Me.cmd_Einde.Enabled = True

            Me.Visible = False
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - cmd_Printen_Click" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' allePeriodes true clears both range modes and their inputs and disables them; false enables
    ''' them and selects period mode.
    ''' </summary>
    Private Sub SetControls(allePeriodes As Boolean)
        Try
            Fase = 0 : ErBnaam = ""
            If allePeriodes Then
                Me.cmd_Printen.Focus()

                ' Unchecking the radio buttons raises their CheckedChanged handlers, which set
                ' keuzePeriode and keuzeTijdvak to false, so PeriodeChecks then has nothing to
                ' validate.
                rdb_Periode.Checked = False
                rdb_Tijdvak.Checked = False
                lgs_PeriodeVan.Reset()
                lgs_PeriodeTM.Reset()
                lgs_TijdvakVan.Reset(False)
                lgs_TijdvakTM.Reset(False)
            End If
            rdb_Periode.Enabled = Not allePeriodes
            rdb_Tijdvak.Enabled = Not allePeriodes
            lgs_PeriodeVan.Enabled = Not allePeriodes
            lgs_PeriodeTM.Enabled = Not allePeriodes
            ' Turning whole-year off checks rdb_Periode, which raises rdb_Periode_CheckedChanged
            ' and fills the default period range.
            rdb_Periode.Checked = Not allePeriodes

        Catch ex As Exception
            ErModule = "VerzamelLoonstaat-frm_04KeuzePeriode-SetControls" : ErPres()
        End Try

    End Sub

    Private Sub rdb_Periode_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_Periode.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            ' keuzePeriode mirrors the button both when it is checked and when it is unchecked, so
            ' switching modes clears it.
            keuzePeriode = rdb_Periode.Checked
            If rdb_Periode.Checked Then
                ' The default range runs from period 0 to WG(27). The date inputs are cleared and
                ' disabled so that only one kind of range is active.
                lgs_PeriodeVan.AddValue(0)
                lgs_PeriodeTM.AddValue(WG(27))
                lgs_PeriodeVan.Enabled = True
                lgs_PeriodeTM.Enabled = True
                lgs_TijdvakVan.Reset(False)
                lgs_TijdvakVan.Enabled = False
                lgs_TijdvakTM.Reset(False)
                lgs_TijdvakTM.Enabled = False
                lgs_PeriodeVan.Focus()
            End If
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat-frm_04KeuzePeriode-rdb_Periode_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_TijdVak_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_Tijdvak.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            keuzeTijdvak = rdb_Tijdvak.Checked
            If rdb_Tijdvak.Checked Then
                keuzeTijdvak = True
                ' The default date range runs from "01/01" to the first five characters of WG(28),
                ' its day/month part.
                lgs_TijdvakVan.AddValue("01/01", False)
                lgs_TijdvakTM.AddValue(WG(28).Substring(0, 5), False)
                lgs_TijdvakVan.Enabled = True
                lgs_TijdvakTM.Enabled = True
                lgs_PeriodeVan.Reset()
                lgs_PeriodeVan.Enabled = False
                lgs_PeriodeTM.Reset()
                lgs_PeriodeTM.Enabled = False
                lgs_TijdvakVan.Focus()
            End If
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat-frm_04KeuzePeriode-rdb_TijdVak_CheckedChanged" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Period mode is tested first, and the date range is only checked when period mode is off.
    ''' With neither mode chosen, the result is True.
    ''' </summary>
    Private Function PeriodeChecks() As Boolean
        Try
            Fase = 0 : ErBnaam = ""
            If keuzePeriode Then
                If lgs_PeriodeVan.IsEmpty() Then
                    MessageBox.Show("Veld 'Periode van' mag niet leeg zijn.", "LogiSal DN", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_PeriodeVan.Focus()
                    Return False
                End If
                If lgs_PeriodeTM.IsEmpty() Then
                    MessageBox.Show("Veld 'Periode tot en met' mag niet leeg zijn.", "LogiSal DN", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_PeriodeTM.Focus()
                    Return False
                End If
                ' Equal bounds are accepted: 5 t/m 5 passes, while 6 t/m 5 is rejected and the
                ' upper field is cleared.
                If lgs_PeriodeTM.GetalAsInteger < lgs_PeriodeVan.GetalAsInteger Then
                    MessageBox.Show("Veld 'Periode tot en met' kan niet kleiner zijn dan veld 'Periode van'.", "LogiSal DN", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_PeriodeTM.Reset()
                    lgs_PeriodeTM.Focus()
                    Return False
                End If
            Else
                If keuzeTijdvak Then
                    If lgs_TijdvakVan.IsEmpty() Then
                        MessageBox.Show("Veld 'Datum van' mag niet leeg zijn.", "LogiSal DN", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        lgs_TijdvakVan.Focus()
                        Return False
                    End If
                    If lgs_TijdvakTM.IsEmpty Then
                        MessageBox.Show("Veld 'Datum tot en met' mag niet leeg zijn.", "LogiSal DN", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        lgs_TijdvakTM.Focus()
                        Return False
                    End If
                    ' The dates are compared as dates, so the same day for both bounds is allowed.
                    If lgs_TijdvakTM.DatumAsDate < lgs_TijdvakVan.DatumAsDate Then
                        MessageBox.Show("Veld 'Datum tot en met' mag niet eerder zijn dan veld 'Datum van'.", "LogiSal DN", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        lgs_TijdvakTM.Reset(False)
                        lgs_TijdvakTM.Focus()
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat-frm_04KeuzePeriode-PeriodeChecks" : ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the chosen CSV path, or an empty string when the dialog is cancelled or fails; the
    ''' caller treats empty as "stop".
    ''' </summary>
    Private Function GetFileName() As String
        Try
            Fase = 0 : ErBnaam = ""
            sfd_SaveFileAs.Title = "Verzamelloonstaat in CSV opslaan als"
            sfd_SaveFileAs.FileName = "VerzLS" & WgNr & ".csv"
            sfd_SaveFileAs.Filter = "csv bestanden (*.csv)|*.csv"
            sfd_SaveFileAs.FilterIndex = 1
            ' The folder held in WG(36) is offered first when it exists on disk; otherwise the
            ' dialog starts at the root of drive C.
            If System.IO.Directory.Exists(WG(36)) Then
                sfd_SaveFileAs.InitialDirectory = WG(36)
            Else
                sfd_SaveFileAs.InitialDirectory = "c:\"
            End If
            If sfd_SaveFileAs.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Return sfd_SaveFileAs.FileName
            Else
                Return ""
            End If
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat-frm_04KeuzePeriode-PeriodeChecks" : ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds one employee record from the master data and the slips that pass the filters, then
    ''' appends it to listData.
    ''' </summary>
    Private Sub GetGegevens(ByRef verzamelLoonstaatPrint As objVerzamelLoonstaatPrint, werknemerTeller As Integer)

        Try
            Fase = 0 : ErBnaam = ""
            EmpNr = EmpDex(werknemerTeller).Substring(0, 4)
            LeesEmpStam()
            Dim werkNemer As New objVerzamelLoonStaatData
            Dim werkNemerVoldoetAanCriteria As Boolean
            werkNemer.werkNemerNummer = EmpNr
            werkNemer.werknemerNaam = CreateWerknemerNaam()
            werkNemer.bsn = Emp(9)
            werkNemer.geboorteDatum = Emp(10)
            ' Only the second character of Emp(11) is stored as the gender.
            werkNemer.geslacht = Emp(11).Substring(1, 1)
            werkNemer.beroep = Emp(13)
            ' Emp(14) is read as dd/mm/yyyy. If its year equals ditJaar, for example "15/03/" plus
            ' that year, the record gets "15/03"; a start in any other year gives "01/01".
            If Emp(14).Substring(Emp(14).Length - 4) = ditJaar.ToString Then
                werkNemer.periodeVan = Emp(14).Substring(0, 5)
            Else
                werkNemer.periodeVan = "01/01"
            End If
            If Emp(19).Substring(Emp(19).Length - 4) = ditJaar.ToString Then
                werkNemer.periodeTot = Emp(19).Substring(0, 5)
            Else
                werkNemer.periodeTot = "31/12"
            End If
            werkNemer.ziekenFondsJaNee = CheckZiekenFondsJaNee()

            ' Previous-year figures are only added when VLperiodeKeuze is false, that is, in a
            ' whole-year run.
            If (Not VLperiodeKeuze And periodeVan = 0) Or (Not VLperiodeKeuze And tijdvakVan.ToString = "01/01") Then
                GetDataVorigJaar(werkNemer)
            End If
            Dim boekTeller As Integer
            boekTeller = 0
            ' BoeknEind must be reset before reading this employee's slips, or the loop would stop
            ' at once after the previous employee.
            BoeknEind = False
            Call LeesSlipFile(WgNr, EmpNr)
            Do While Not BoeknEind
                boekTeller += 1
                LeesBoeking(boekTeller)
                ' A "LEEG" slip marks the end. The loop body still runs once for it, but the test
                ' before GetSlipGegevens keeps it out of the sums.
                If SL(1, 1) = "LEEG" Then BoeknEind = True
                If VLperiodeKeuze Then
                    werkNemerVoldoetAanCriteria = PeriodeCheck()
                Else
                    werkNemerVoldoetAanCriteria = True
                End If
                ' afdeling 0 means all departments. Otherwise a slip counts only when its
                ' department in SL(1, 5) matches.
                If Not (afdeling = 0) Then
                    If Not ConvertToInt32(SL(1, 5)) = afdeling Then
                        werkNemerVoldoetAanCriteria = False
                    End If
                End If
                If werkNemerVoldoetAanCriteria And SL(1, 1) <> "LEEG" Then
                    GetSlipGegevens(werkNemer)
                End If
            Loop
            ' The part-time values summed from the slips are overwritten here by the factor
            ' computed from hours and employment dates.
            werkNemer.partTime = BerekenPartTmeFactor(werkNemer)
            verzamelLoonstaatPrint.listData.Add(werkNemer)
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - GetGegevens" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Emp(2) of up to 10 characters is used whole. Longer values are split after character 10, so
    ''' "A.B." padded to 10 plus "van" with surname "Berg" gives "Berg, A.B. van".
    ''' </summary>
    Private Function CreateWerknemerNaam() As String
        Dim naam As String
        naam = "" : Dim numMaatjes As String = ""
        Try
            Fase = 0 : ErBnaam = ""
            If Emp(2).Length < 11 Then numMaatjes = Emp(2).Trim Else numMaatjes = Emp(2).Substring(0, 10).Trim : naam = Emp(2).Substring(10).Trim
            naam = (Emp(1).Trim & ", " & numMaatjes & " " & naam).Trim
            Return naam
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - CreateWerknemerNaam" : ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Fills four previous-year fields from fixed Emp positions; the heffingsloon sums Emp(125) and
    ''' Emp(175).
    ''' </summary>
    Private Sub GetDataVorigJaar(ByVal werkNemer As objVerzamelLoonStaatData)
        Try
            Fase = 0 : ErBnaam = ""
            werkNemer.aantalDagenVorigJaar = ConvertToDouble(Emp(107))
            werkNemer.svwLoonVorigJaar = ConvertToDouble(Emp(127)) + ConvertToDouble(Emp(177))  'SVWLoonReg + SVWLoonInc
            werkNemer.heffingsLoonVorigJaar = ConvertToDouble(Emp(125)) + ConvertToDouble(Emp(175))
            werkNemer.loonInGeldVorigJaar = ConvertToDouble(Emp(121))
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - GetDataVorigJaar" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Decides whether the current slip in SL lies in the chosen range; both bounds are inclusive.
    ''' </summary>
    Private Function PeriodeCheck() As Boolean
        Dim datumFromBoeking As Date
        Try
            Fase = 0 : ErBnaam = ""
            If keuzePeriode Then
                ' With periodeVan 3 and periodeTM 6, slips for periods 3, 4, 5 and 6 pass.
                If Not (Val(SL(1, 2)) >= periodeVan And Val(SL(1, 2)) <= periodeTM) Then Return False
                Return True
            Else
                ' A slip date in SL(1, 3) that cannot be parsed falls through to the final Return
                ' False, so that slip is skipped.
                If ConvertToDate(SL(1, 3), datumFromBoeking, "00/00/0000", False, "") Then
                    If tijdvakVan <= datumFromBoeking And tijdvakTM >= datumFromBoeking Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
            Return False
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - PeriodeCheck" : ErPres()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Adds one slip's figures to the running totals of the employee record.
    ''' </summary>
    Private Sub GetSlipGegevens(ByRef werkNemer As objVerzamelLoonStaatData)
        Dim isPensioenToegevoegd As Boolean
        Try
            Fase = 0 : ErBnaam = ""
            With werkNemer

                .aantalDagen += ConvertToDouble(SL(3, 3)) 'Dagen
                .aantalUren += ConvertToDouble(SL(5, 4)) 'Uren
                .partTime += ConvertToDouble(SL(15, 3)) 'PartTimeFactor
                ' The test uses the running total, not this slip's value, so once it is above zero
                ' every later slip of the employee increments PTx too.
                If .partTime > 0 Then PTx += 1
                'Heffingsloon
                If ConvertToDouble(SL(15, 5)) > 0 Then
                    ' Example: SL(8, 1) 1000 plus SL(6, 1) 200 minus SL(15, 5) 300 adds 900. If
                    ' the running total drops below zero, it is clamped to 0.
                    .heffingsLoon += ConvertToDouble(SL(8, 1)) + ConvertToDouble(SL(6, 1)) - ConvertToDouble(SL(15, 5))
                    If .heffingsLoon < 0 Then .heffingsLoon = 0
                Else
                    ' Character 1 of SL(19, 2) decides whether the amount counts towards
                    ' heffingsloon, and character 4 decides whether it counts towards SVW-loon.
                    If SL(19, 2).Substring(0, 1) = "1" Then .heffingsLoon += ConvertToDouble(SL(8, 5)) + ConvertToDouble(SL(6, 5))
                    If SL(19, 2).Substring(3, 1) = "1" Then .svwLoon += ConvertToDouble(SL(8, 5)) + ConvertToDouble(SL(6, 5))
                    isPensioenToegevoegd = False
                    If SL(2, 4).Substring(0, 1) = "1" Then
                        If SL(16, 3).IndexOf("PI0=") <> -1 Then
                            ' The ten characters after "PI0=" are read as a number in hundredths,
                            ' so "0000012345" adds 123.45.
                            .pensioen += ConvertToDouble(SL(16, 3).Substring(SL(16, 3).IndexOf("PI0=") + 4, 10)) / 100
                            isPensioenToegevoegd = True
                        End If
                    End If
                    ' "PI1=" is only used when no "PI0=" amount was added for this slip, so one
                    ' slip never adds both.
                    If Not (isPensioenToegevoegd) And SL(2, 4).Substring(1, 1) = "1" Then
                        If SL(16, 3).IndexOf("PI1=") <> -1 Then
                            .pensioen += ConvertToDouble(SL(16, 3).Substring(SL(16, 3).IndexOf("PI1=") + 4, 10)) / 100
                        End If
                    End If
                End If
                .loonInGeld += GetLoonInGeld()
            End With

        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - GetSlipGegevens" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Returns hours worked divided by the hours expected for the employed part of the year,
    ''' rounded to 4 decimals, and 0 on error.
    ''' </summary>
    Private Function BerekenPartTmeFactor(ByRef werkNemer As objVerzamelLoonStaatData) As Double
        Dim datumVan, datumTot As String
        Dim ptf As Double = 365 'dagen in jaar
        Try
            Fase = 0 : ErBnaam = ""
            'dagen Jaar
            If Emp(14) <> "00/00/000" Then
                datumVan = Emp(14)
                ' A start date whose year lies before instellingen.boekJaar is replaced by 1
                ' January of ditJaar.
                If datumVan.Substring(6, 4) < instellingen.boekJaar Then datumVan = "01/01/" & ditJaar
            Else
                datumVan = "01/01/" & ditJaar
            End If
            ' An end date is used only when it is neither the zero date nor blank slashes;
            ' otherwise the range runs to 31 December.
            If Emp(19) <> "00/00/0000" And Emp(19).Replace(" ", "") <> "//" Then datumTot = Emp(19) Else datumTot = "31/12/" & ditJaar
            ptf = DateDifference(datumTot, datumVan, returnType.dagen) + 1
            If ptf > 365 Then ptf = 365 'dagen in jaar
            Dim dagenInJaar As Integer
            ' The seventh character of WG(43), padded to at least 7 characters, picks dagenInJaar:
            ' "0" gives 261, "2" gives 260, and anything else gives
            ' VerzamelLoonstaatGeneral.dagenInJaar.
            If WG(43).PadRight(7).Substring(6, 1) = "0" Then dagenInJaar = 261 _
                Else If WG(43).PadRight(7).Substring(6, 1) = "1" Then dagenInJaar = VerzamelLoonstaatGeneral.dagenInJaar _
                    Else If WG(43).PadRight(7).Substring(6, 1) = "2" Then dagenInJaar = 260 Else dagenInJaar = VerzamelLoonstaatGeneral.dagenInJaar
            ' Example: 365 days, dagenInJaar 261 and WG(18) 40 give 365 / 365 * 261 * 8 = 2088
            ' hours, so 1044 worked hours yield 0.5.
            ptf = ptf / 365 * dagenInJaar * (ConvertToInt32(WG(18)) / 5)
            ptf = Math.Round(werkNemer.aantalUren / ptf, 4)
            ' The factor is forced to 1 when aantalUren lies within 6 of dagenInJaar * WG(18) / 5
            ' * 100, which is 208800 for 261 and 40.
            If Math.Abs(Math.Round(werkNemer.aantalUren - dagenInJaar * ConvertToInt32(WG(18)) / 5 * 100, 2)) < 6 Then ptf = 1
            ' Only sector "035" can keep a factor above 1.
            If SectorID <> "035" And ptf > 1 Then ptf = 1
            Return ptf
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - BerekenPartTimeFactor" : ErPres()
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Writes one header line, one line per employee and a totals line, all separated by
    ''' semicolons.
    ''' </summary>
    Private Sub GegevensNaarBestand(ByRef verzamelLoonstaatPrint As objVerzamelLoonstaatPrint)

        Dim chsc As String

        Try
            Fase = 0 : ErBnaam = ""
            chsc = ";"
            ErBnaam = asciiExcelBestand
            ' ErBnaam holds the target path while writing. The StreamWriter overwrites an existing
            ' file and is closed by Using even when a write fails.
            Using w As New StreamWriter(ErBnaam)
                w.WriteLine("Nr" & chsc & "Naam" & chsc & "Bsn" & chsc & "Geboren" & chsc & "m/v" & chsc & "Van" & chsc & "t/m" & chsc & "Dagen" & chsc & "Uren" & chsc _
                            & "Parttime" & chsc & "LnInGeld" & chsc & "SVWLoon" & chsc & "Heffingsloon" & chsc & "GrPens")
                For Each verzamelLoonStaatData As objVerzamelLoonStaatData In verzamelLoonstaatPrint.listData
                    w.WriteLine(verzamelLoonStaatData.werkNemerNummer & chsc & verzamelLoonStaatData.werknemerNaam & chsc & verzamelLoonStaatData.bsn & chsc & _
                                verzamelLoonStaatData.geboorteDatum & chsc & verzamelLoonStaatData.geslacht & chsc & _
                                verzamelLoonStaatData.periodeVan & chsc & verzamelLoonStaatData.periodeTot & chsc & _
                                verzamelLoonStaatData.aantalDagen & chsc & verzamelLoonStaatData.aantalUren & chsc & verzamelLoonStaatData.partTime & chsc & verzamelLoonStaatData.loonInGeld & chsc & _
                                verzamelLoonStaatData.svwLoon & chsc & verzamelLoonStaatData.heffingsLoon & chsc & verzamelLoonStaatData.pensioen)

                Next
                ' "Totaal" followed by seven separators puts the first total under the Dagen
                ' column. These totals include the previous-year amounts, while the employee lines
                ' above hold the current-year fields only.
                w.WriteLine("Totaal" & chsc & chsc & chsc & chsc & chsc & chsc & chsc & _
                            FormatNumber(verzamelLoonstaatPrint.aantalDagenTotaal, 2, False, False, False, 0) & chsc & _
                            FormatNumber(verzamelLoonstaatPrint.aantalUrenTotaal, 2, False, False, False, 0) & chsc & _
                            FormatNumber(verzamelLoonstaatPrint.partTimeTotaal, 4, False, False, False, 0) & chsc & _
                            FormatNumber(verzamelLoonstaatPrint.loonInGeldTotaal, 2, False, False, False, 0) & chsc & _
                            FormatNumber(verzamelLoonstaatPrint.svwLoonTotaal, 2, False, False, False, 0) & chsc & _
                            FormatNumber(verzamelLoonstaatPrint.heffingsLoonTotaal, 2, False, False, False, 0) & chsc & _
                            FormatNumber(verzamelLoonstaatPrint.pensioenTotaal, 2, False, False, False, 0) & chsc)
            End Using
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - GegevensNaarBestand" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Unless the whole application is quitting, closing this form shows the employer selection
    ''' form again.
    ''' </summary>
    Private Sub frm_04KeuzePeriode_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            If Not quitingApplication Then
                Application.OpenForms("frm_04KiesWerkgever").Visible = True
            End If
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - frm_04KeuzePeriode_FormClosing" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves focus forward like Tab, and F1 or F2 opens the online help page.
    ''' </summary>
    Private Sub frm_04KeuzePeriode_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.payroll.example/kennisbank/verzamelloonstaat")
            End If
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - frm_04KeuzePeriode_KeyDown" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Scans WG(73), WG(103) and so on up to WG(943), every 30th entry; the first "1" gives "J",
    ''' and none gives "N".
    ''' </summary>
    Private Function CheckZiekenFondsJaNee() As String
        Try
            Fase = 0 : ErBnaam = ""
            For i As Integer = 1 To 30 Step 1
                If WG(i * 30 + 43) = "1" Then Return "J"
            Next
            Return "N"
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - CheckZiekenFondsJaNee" : ErPres()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sums the SL(i, 3) amounts of slip rows from 20 to SlLaatste - 1 whose code in SL(i, 1) lies
    ''' between 100 and 199 and whose LK entry qualifies.
    ''' </summary>
    Private Function GetLoonInGeld() As Double
        Dim loongeldSom As Double

        Try
            Fase = 0 : ErBnaam = ""
            For i As Integer = 20 To SlLaatste - 1
                If ConvertToDouble(SL(i, 1)) >= 100 And ConvertToDouble(SL(i, 1)) < 200 Then
                    ' Code 123 looks up LK(4, 23). The row counts when characters 5 and 10 of that
                    ' entry are "1", character 28 is not "E", and LK(3, 23) is not 15.
                    If LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(4, 1) = "1" _
                    And LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(9, 1) = "1" _
                    And LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(27, 1) <> "E" _
                    And ConvertToDouble(LK(3, ConvertToInt32(SL(i, 1)) - 100)) <> 15 Then
                        loongeldSom += ConvertToDouble(SL(i, 3))
                    End If
                End If
            Next
            Return loongeldSom
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - CheckZiekenFondsJaNee" : ErPres()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Adds every employee's current and previous-year values into the print object's totals, which
    ''' start from whatever the object holds.
    ''' </summary>
    Private Sub BerekenTotalen(ByRef verzamelLoonstaatPrint As objVerzamelLoonstaatPrint)
        Try
            Fase = 0 : ErBnaam = ""
            For Each verzamelloonstaatData As objVerzamelLoonStaatData In verzamelLoonstaatPrint.listData
                With verzamelLoonstaatPrint
                    .aantalDagenTotaal += (verzamelloonstaatData.aantalDagenVorigJaar + verzamelloonstaatData.aantalDagen)
                    .aantalUrenTotaal += (verzamelloonstaatData.aantalUrenVorigJaar + verzamelloonstaatData.aantalUren)
                    .partTimeTotaal += (verzamelloonstaatData.partTimeVorigJaar + verzamelloonstaatData.partTime)
                    .loonInGeldTotaal += (verzamelloonstaatData.loonInGeldVorigJaar + verzamelloonstaatData.loonInGeld)
                    .svwLoonTotaal += (verzamelloonstaatData.svwLoonVorigJaar + verzamelloonstaatData.svwLoon)
                    .heffingsLoonTotaal += (verzamelloonstaatData.heffingsLoonVorigJaar + verzamelloonstaatData.heffingsLoon)
                    .pensioenTotaal += (verzamelloonstaatData.pensioenVorigJaar + verzamelloonstaatData.pensioen)
                End With
            Next
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - BerekenTotalen" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The department list holds all 100 slots from LeesWgAfd as "number name". The controls then
    ''' follow the initial state of the whole-year checkbox.
    ''' </summary>
    Private Sub frm_04KeuzePeriode_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            LeesWgAfd()
            cbo_Afdeling.Items.Clear()
            For i As Integer = 1 To 100
                cbo_Afdeling.Items.Add(i & " " & Afd(i))
            Next
            SetControls(chk_AllePeriodes.Checked)
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - frm_04KeuzePeriode_Load" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Reads the master record for the current EmpNr and compares department field Emp(17) with
    ''' afdeling as text.
    ''' </summary>
    Private Function WerknemerInAfdeling() As Boolean
        Try
            Fase = 0 : ErBnaam = ""
            LeesEmpStam()
            If Emp(17) = afdeling.ToString Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - WerknemerInAfdeling" : ErPres()
            Return False
        End Try
    End Function


    ''' <summary>
    ''' VLperiodeKeuze is the inverse of the whole-year checkbox and is set before SetControls runs,
    ''' so the handlers it triggers see the new mode.
    ''' </summary>
    Private Sub chk_AllePeriodes_CheckedChanged_1(sender As System.Object, e As System.EventArgs) Handles chk_AllePeriodes.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            VLperiodeKeuze = Not chk_AllePeriodes.Checked
            SetControls(chk_AllePeriodes.Checked)
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KeuzePeriode - chk_AllePeriodes_CheckedChanged" : ErPres()
        End Try
    End Sub

End Class
