' Exports the selected employers and their employees to two semicolon-separated CSV files: one row
' per employer in one file, and one row per employee in the other. The Export button checks the
' year and asks for a base file name, from which both file names are derived. ExportToExcelSZ then
' deletes any old files, writes both header lines and calls ExpEenWerkgever once for each selected
' employer. ExpEenWerkgever loads that employer's data into shared arrays through the Lees
' routines and appends the employer row. It then appends the employee rows, rebuilding holiday-pay
' and leave balances from booking lines. The shared Fase, ErBnaam and ErModule values, the list
' box LL and two progress bars report progress and errors, and the Foutmelding flag decides
' whether the closing success message appears.
Imports System.IO
Imports SelnoDor.GeneralFunctions
Public Class frm_Export
    ''' <summary>
    ''' Both names are derived in cmd_Export_Click before anything is written; every writer below
    ''' opens them in append mode.
    ''' </summary>
    Dim FilenameEmps As String
    Dim FilenameWgs As String
    ''' <summary>
    ''' Copied from the checkbox at the start of each export; when False, only employees whose
    ''' Emp(18) reads as numeric zero get a row.
    ''' </summary>
    Dim OntslagenOok As Boolean = False
    ''' <summary>
    ''' Both header arrays hold indexes 0 to 200, but only 1 to 123 (employees) and 1 to 107
    ''' (employers) are filled; index 0 is never used.
    ''' </summary>
    Dim HdrE(200) As String         'trefwoorden  niet verplichte velden gevuld
    Dim HdrW(200) As String         'trefwoorden  niet verplichte velden gevuld
    ''' <summary>
    ''' Reset at the start of each export and set by a failed file deletion or an employee export
    ''' error; while set, the success message is not shown.
    ''' </summary>
    Dim Foutmelding As Boolean = False

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            ' Every handler first clears Fase and ErBnaam, the shared context that ErPres reports
            ' together with ErModule, so a failure here is not described with the stage of an
            ' earlier export.
            Fase = 0
            ErBnaam = ""
            ' Ends the whole program instead of returning to the employer selection, unlike the
            ' Terug button.
            QuitApplication()
        Catch ex As Exception
            ErModule = "ExportSZ - frm_Export - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Closing the form runs the FormClosing handler below, which brings the employer
            ' selection form back.
            Me.Close()
        Catch ex As Exception
            ErModule = "ExportSZ - frm_Export - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Export_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            ' Both the Terug button and closing the window any other way pass through here, so the
            ' user always lands on the employer selection form.
            frm_KiesWerkGever.Show()
        Catch ex As Exception
            ErModule = "ExportSZ - frm_Export - frm_Export_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Export_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into Tab so the user steps from field to field; setting Handled
            ' keeps the key from also reaching the focused control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                System.Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/lijst-werknemers-diverse-sorteringen-logisal")
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "ExportSZ - frm_Export - FrmKeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Export_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            ' With more than one employer selected, the company number box is cleared and
            ' disabled. A non-empty value there replaces the company number of every exported
            ' employer in ExpEenWerkgever, so all employers would otherwise get the same number.
            If SelLaatste > 1 Then
                lsnBedrijfnr.Enabled = False
                lsnBedrijfnr.Text = ""
            End If
            Me.Text = "Export LogiSal naar Nmbrs"
            MessBody = "Exporteren werkgevers en werknemers naar Nmbrs." & vbCr
            MessBody = MessBody & "Stel de reserveringen juist in en klik op EXPORT." & vbCr
            lbl_FormTitle.Text = MessBody
            ' Defaults to the current year; at export only its length is checked, and the text is
            ' written unchanged into each employer row.
            lsnJaar.Text = DateTime.Now.Year.ToString

        Catch ex As Exception
            ErModule = "ExportSZ - frm_Export - frm_Export_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Disables the three buttons while the files are being written, so no second export or close
    ''' can start halfway; KnoppenZien turns them back on after a normal run and in the Catch.
    ''' </summary>
    Sub KnoppenWeg()
        cmd_Export.Enabled = False
        cmd_Terug.Enabled = False
        cmd_Einde.Enabled = False
    End Sub

    Sub KnoppenZien()
        cmd_Export.Enabled = True
        cmd_Terug.Enabled = True
        cmd_Einde.Enabled = True
    End Sub

    Private Sub cmd_Export_Click(sender As Object, e As EventArgs) Handles cmd_Export.Click
        Dim fd As New SaveFileDialog
        Try
            Fase = 0
            ErBnaam = ""
            ' Any four characters pass this check; anything shorter or longer stops the export
            ' before a file is chosen.
            If lsnJaar.Text.Length <> 4 Then
                MessageBox.Show("Jaartal klopt niet.", "LogiSal Export")
                Exit Sub
            End If
            Foutmelding = False
            OntslagenOok = chkOntslagen.Checked
            ' Every field is followed by Veldscheider, and amounts get a comma decimal from the
            ' formatter further down, so the two must differ or each amount would split into two
            ' columns.
            Veldscheider = ";"
            Decimaalscheider = ","
            If Veldscheider = Decimaalscheider Then
                MessageBox.Show("Veldscheiding mag niet gelijk zijn aan decimaalscheiding.", "LogiSal Export")
                Exit Sub
            End If

            CD1.Title = "Export voor Nmbrs opslaan als "
            CD1.InitialDirectory = "C:"
            ' The suggested name carries the current day and time down to the minute, so repeated
            ' exports usually get distinct names.
            CD1.FileName = "ExportNmbrsDd" & DateTime.Now.ToString("dd-MM-yyyy-HHmm") & ".csv"
            CD1.Filter = "CSV bestanden (*.CSV)|*.csv"
            If CD1.ShowDialog <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            ' The last four characters, the ".csv" the dialog filter asks for, are cut off and a
            ' suffix added, so "Export.csv" gives "Export-Wgs.csv" and "Export-Emps.csv"; the
            ' chosen file itself is never written.
            FilenameWgs = CD1.FileName.Substring(0, CD1.FileName.Length - 4) & "-Wgs.csv"
            FilenameEmps = CD1.FileName.Substring(0, CD1.FileName.Length - 4) & "-Emps.csv"
            KnoppenWeg()
            Me.Refresh()
            PBwg.Minimum = 0
            ' One step per selected employer in ExportToExcelSZ plus the step after it returns,
            ' hence the extra one.
            PBwg.Maximum = SelLaatste + 1
            PBwg.Step = 1
            PBwg.Visible = True
            PBemp.Visible = True
            Me.Refresh()

            LL.Items.Add(FilenameWgs)
            LL.Items.Add(FilenameEmps)
            ' ExportToExcelSZ and the routines it calls catch their own exceptions, so this call
            ' returns normally even after a failure; Foutmelding is the signal that something went
            ' wrong.
            ExportToExcelSZ()
            Me.Refresh()
            PBwg.PerformStep()
            PBemp.PerformStep()

            If Not Foutmelding Then
                If MessageBox.Show("Gegevens zijn geëxporteerd ", "ExportSZ ", _
                   MessageBoxButtons.OK, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                End If
            End If

            KnoppenZien()


        Catch ex As Exception
            ErModule = "ExportSZ - frm_Export - cmd_Export_Click"
            ' The buttons come back before the error is shown, so the form stays usable after a
            ' failure.
            KnoppenZien()
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The order inside is required. Old files are deleted first, because every writer appends and
    ''' would otherwise add new headers and rows after the old content. The headers come next, so
    ''' each file starts with its header line before any data row.
    ''' </summary>
    Private Sub ExportToExcelSZ()
        Dim ff As String = Veldscheider 'voor lazy programming

        Dim lijn As Integer
        Dim MyString(,) As String
        Dim x As Integer
        Try
            Fase = 1

            ReDim MyString(1000, 26)

            Fase = 3

            Fase = 5
            ' If the file cannot be deleted, for example because another program has it open, the
            ' error flag is set, a message is shown, the employee progress bar is hidden and the
            ' export stops before anything is written.
            If File.Exists(FilenameEmps) Then
                Try
                    File.Delete(FilenameEmps)
                Catch ex As Exception
                    MessKop = "Fout"
                    MessBody = "Bestand " & FilenameEmps & " vermoedelijk in gebruik door een ander proces. "
                    Foutmelding = True
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Oude = "fout"
                    PBemp.Value = 0
                    PBemp.Visible = False
                    Err.Clear()
                    Exit Sub
                End Try
            End If

            Fase = 7
            If File.Exists(FilenameWgs) Then
                Try
                    File.Delete(FilenameWgs)
                Catch ex As Exception
                    MessKop = "Fout"
                    MessBody = "Bestand " & FilenameWgs & " vermoedelijk in gebruik door een ander proces. "
                    Foutmelding = True
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Oude = "fout"
                    PBemp.Value = 0
                    PBemp.Visible = False
                    Err.Clear()
                    Exit Sub
                End Try
            End If

            Fase = 9
            ' Each header routine writes its own file; they run once per export, not once per
            ' employer.
            HeadersEmp()
            HeadersWG()
            Fase = 10
            Dim splitslijn As Integer = 0
            Dim WerknBst As Integer = 0
            Dim volgnummerSplitslijn As Integer = 0
            lijn = 0

            ' The selection is read from index 1 to SelLaatste. The first three characters of each
            ' entry become the shared WgNr, which ExpEenWerkgever and its Lees routines read. With
            ' no selection the loop does not run and both files hold only their header lines.
            For x = 1 To SelLaatste
                LL.Items.Add(Selx(x))
                WgNr = Selx(x).Substring(0, 3)

                PBwg.PerformStep()
                PBemp.Value = 0
                Me.Refresh()
                ' ExpEenWerkgever catches its own errors, so a failure for one employer still lets
                ' the next one be exported.
                ExpEenWerkgever()
            Next

            Fase = 9999
        Catch ex As Exception
            Oude = ErBnaam
            ErModule = "ExportSZ - frm_Export - ExportToExcelSZ"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Builds one employer row for the employer in WgNr and appends it to FilenameWgs, then appends
    ''' one row per employee to FilenameEmps. The reservation numbers entered on the form pick which
    ''' reservation lines supply holiday pay and four leave balances, and 0 means none. Fase is
    ''' moved forward throughout, so the Catch can report the stage where it failed; after a failure
    ''' the remaining employees of this employer are skipped.
    ''' </summary>
    Private Sub ExpEenWerkgever()
        Dim Bedrnr As String
        Dim S2 As String
        Dim intFWLcode As Integer
        Dim i As Integer
        Dim ResVakg, Verlof1, Verlof2, Verlof3, Verlof4 As Integer
        Dim EmpTeller, EmpVolgnummer As Integer
        Dim yy, x As Integer
        Dim LKVerlofjaarAanvang As Integer
        Dim kageoud As String
        Try
            Fase = 100

            ' Read again for each employer. ResVakg can be set to 0 further down, and then stays 0
            ' for all later employees of this employer.
            ResVakg = ConvertToInt32(lgsResVakg.Text)
            Verlof1 = ConvertToInt32(lgsVerlof1.Text)
            Verlof2 = ConvertToInt32(lgsVerlof2.Text)
            Verlof3 = ConvertToInt32(lgsVerlof3.Text)
            Verlof4 = ConvertToInt32(lgsVerlof4.Text)

            Oude = WgNr
            Fase = 115
            ' These calls fill the shared arrays the rest of the routine reads (WG, EmpDex with
            ' EmpLaatste, ResStam, LK), so they must run before any field is built.
            LeesWgStam()
            LeesEmpDex()
            LeesReserveringen(WgNr)
            LeesLoonKode(WgNr)

            PBemp.Value = 0
            PBemp.Minimum = 0
            ' One step is taken at once and one more per employee in the loop below, hence the
            ' extra one.
            PBemp.Maximum = EmpLaatste + 1
            PBemp.Step = 1
            PBemp.PerformStep()

            Fase = 3000
            ' samen uitspugen

            S2 = (lsnDebnr.Text & Veldscheider)
            Bedrnr = ""

            ' A non-empty company number box overrides the employer number; Bedrnr is reused for
            ' every employee row of this employer as well.
            If (lsnBedrijfnr.Text) <> "" Then
                Bedrnr = lsnBedrijfnr.Text
            Else
                Bedrnr = WgNr
            End If

            S2 += Bedrnr & Veldscheider
            S2 += WG(1) & Veldscheider
            ' Beperk cuts the value at its first semicolon or space, so it cannot bring an extra
            ' separator into the row.
            S2 += Beperk(WG(8)) & Veldscheider
            S2 += WG(9) & Veldscheider
            S2 += Beperk(WG(10)) & Veldscheider
            S2 += "" & Veldscheider
            S2 += WG(20) & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider

            S2 += WG(2) & Veldscheider                          'Adres
            ' InStr is 1-based and returns 0 when nothing is found; the first "-" is used, else
            ' the first space. "12-A" gives position 3, so the house number is "12" and the
            ' addition "A"; "12 bis" gives "12" and "bis"; "12" stays whole with an empty
            ' addition.
            intFWLcode = InStr(WG(3), "-")
            If intFWLcode = 0 Then intFWLcode = InStr(WG(3), " ")
            Dim huisNummer = ""
            Dim toevoeging = ""
            If intFWLcode > 0 Then
                huisNummer = WG(3).Substring(0, intFWLcode - 1)
                toevoeging = WG(3).Substring(intFWLcode)
            Else
                huisNummer = WG(3).Trim
                toevoeging = ""
            End If

            S2 += Beperk(huisNummer) & Veldscheider
            S2 += toevoeging & Veldscheider
            S2 += WG(4) & Veldscheider                          'Pcode
            S2 += WG(5) & Veldscheider                          'Plaats
            S2 += "" & Veldscheider                             'Staat
            S2 += "NL" & Veldscheider                           'Land
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += WG(7) & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider

            ' Padding to 50 spaces keeps both Substring calls in range for short or empty values.
            ' The slice from position 34 (11 characters) is written before the first 34
            ' characters.
            S2 += (WG(11) & Space(50)).Substring(34, 11).Trim & Veldscheider
            S2 += (WG(11) & Space(50)).Substring(0, 34).Trim & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider

            S2 += WG(12).Replace(".", "") & Veldscheider
            ' WG(21) starting with "1" writes "2" and anything else writes "1"; the same choice is
            ' repeated a few fields later. Substring(0, 1) needs WG(21) to be non-empty.
            If WG(21).Substring(0, 1) = "1" Then
                S2 += "2" & Veldscheider                    'tijdvak
            Else
                S2 += "1" & Veldscheider
            End If
            S2 += WG(35).Trim & Veldscheider
            S2 += "" & Veldscheider
            S2 += "1" & Veldscheider
            S2 += lsnJaar.Text & Veldscheider
            S2 += "" & Veldscheider
            If WG(21).Substring(0, 1) = "1" Then
                S2 += "2" & Veldscheider                    'tijdvak
            Else
                S2 += "1" & Veldscheider
            End If

            ' The WG(18) value is divided by five and rounded to two decimals, then placed in the
            ' five weekday cells of both weeks with the weekend cells left empty; 38 gives 7.6,
            ' written as "7,60".
            Dim dagen_week As Double = AfrondXDec(Val(WG(18)) / 5, 2)
            Dim dagver As String = GNmbrs(dagen_week)
            S2 += dagver & Veldscheider
            S2 += dagver & Veldscheider
            S2 += dagver & Veldscheider
            S2 += dagver & Veldscheider
            S2 += dagver & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += dagver & Veldscheider
            S2 += dagver & Veldscheider
            S2 += dagver & Veldscheider
            S2 += dagver & Veldscheider
            S2 += dagver & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider
            S2 += "" & Veldscheider

            ' The CAO code is the trimmed text before the first "-", so "123 - x" gives "123"; a
            ' value without "-" writes the fixed "9999".
            intFWLcode = InStr(WG(25), "-")                        'Codecao
            If intFWLcode > 0 Then
                S2 += WG(25).Substring(0, intFWLcode - 1).Trim & Veldscheider
            Else
                S2 += "9999" & Veldscheider
            End If

            S2 += Val(WG(14)).ToString & Veldscheider

            For i = 1 To 6
                S2 += "" & Veldscheider
            Next
            ' With no holiday-pay reservation chosen both reservation cells stay empty; otherwise
            ' they take columns 10 and 23 of that reservation's ResStam row.
            If ResVakg = 0 Then
                S2 += "" & Veldscheider
            Else
                S2 += Val(ResStam(ResVakg, 10)).ToString & Veldscheider
            End If
            If ResVakg = 0 Then
                S2 += "" & Veldscheider
            Else
                S2 += ResStam(ResVakg, 23) & Veldscheider
            End If

            For i = 1 To 21
                S2 += "" & Veldscheider
            Next i

            Fase = 3299
            S2 += Environment.NewLine

            Fase = 2320
            ErBnaam = FilenameWgs
            ' The writer opens in append mode for this single row and Using disposes it, so the
            ' file is closed and the row flushed before the employees are processed.
            Using outputWgs As StreamWriter = New StreamWriter(FilenameWgs, True)
                outputWgs.Write(S2)
            End Using

            Fase = 200
            ErBnaam = "werknemers"
            ' In demo mode EmpLaatste is forced to 1, so only the first employee of each employer
            ' is exported.
            If NmDemo Then ' beperk in demo het aantal werknemers
                EmpLaatste = 1
            End If
            For EmpTeller = 1 To EmpLaatste
                Fase = 210
                Me.Refresh()
                Oude = WgNr
                ' The first four characters of the index entry are the employee number;
                ' LeesEmpStam and LeesSlipFile read it through the shared EmpNr, and it is written
                ' as the personnel number.
                EmpNr = EmpDex(EmpTeller).Substring(0, 4)
                EmpVolgnummer = ConvertToInt32(EmpNr)

                ErBnaam = ("Emp " & EmpNr)

                LeesEmpStam()

                ' Written when OntslagenOok is on, or when Emp(18) reads as zero; a skipped
                ' employee still moves the progress bar below.
                If (OntslagenOok = True) Or (OntslagenOok = False And Val(Emp(18)) = 0) Then

                    LeesEmployeeLoonCodes()

                    ' Every Wlk cell from (0, 0) to (4, 30) that is Nothing becomes an empty
                    ' string, so the later Val and ConvertToInt32 calls on it see text.
                    For yy = 0 To 4
                        For x = 0 To 30
                            If Wlk(yy, x) = Nothing Then
                                Wlk(yy, x) = ""
                            End If
                        Next x
                    Next yy

                    Fase = 220
                    ' Loads the booking lines that LeesBoeking reads one booking at a time in the
                    ' balance loop below.
                    LeesSlipFile(WgNr, EmpNr)

                    Dim SaldoVakgeldBegin As Double = 0
                    Dim saldoVerlofVorigBegin1 As Double = 0
                    Dim saldoVerlofVorigBegin2 As Double = 0
                    Dim saldoVerlofVorigBegin3 As Double = 0
                    Dim saldoVerlofVorigBegin4 As Double = 0

                    'beginstand berekenen voor de 5 reserveringen

                    Fase = 300

                    Try
                        ' Reservation n is stored in Emp(110 + n). Characters 18 to 21 are the
                        ' whole part and 22 to 23 the decimals, joined with "." so Val reads them
                        ' regardless of culture: "0123" and "45" give 123.45. A string that is too
                        ' short throws, and the Catch logs the Fase; balances read before that
                        ' point keep their values.
                        If ResVakg > 0 Then
                            Fase = 300
                            SaldoVakgeldBegin = Val(Emp(110 + ResVakg).Substring(18, 4) & "." & Emp(110 + ResVakg).Substring(22, 2))
                        End If
                        If Verlof1 > 0 Then
                            Fase = 301
                            saldoVerlofVorigBegin1 = Val(Emp(110 + Verlof1).Substring(18, 4) & "." & Emp(110 + Verlof1).Substring(22, 2))
                        End If
                        If Verlof2 > 0 Then
                            Fase = 302
                            saldoVerlofVorigBegin2 = Val(Emp(110 + Verlof2).Substring(18, 4) & "." & Emp(110 + Verlof2).Substring(22, 2))
                        End If
                        If Verlof3 > 0 Then
                            Fase = 303
                            saldoVerlofVorigBegin3 = Val(Emp(110 + Verlof3).Substring(18, 4) & "." & Emp(110 + Verlof3).Substring(22, 2))
                        End If
                        If Verlof4 > 0 Then
                            Fase = 304
                            saldoVerlofVorigBegin4 = Val(Emp(110 + Verlof4).Substring(18, 4) & "." & Emp(110 + Verlof4).Substring(22, 2))
                        End If

                    Catch ex As Exception
                        MessBody = "Fout. De beginstand reservering in fase " & Fase.ToString & " bepalen gaat niet goed. "
                        LL.Items.Add(MessBody)
                        Err.Clear()
                    End Try

                    'zoeklk voor Vakgeld
                    Dim lkVakav As Integer = 0
                    Try
                        If ResVakg > 0 Then
                            ' Column 15 of the holiday-pay reservation row is taken as the payout
                            ' code, and only values from 101 to 199 are accepted. Otherwise, or
                            ' when the value cannot be read, ResVakg becomes 0. That stops
                            ' holiday-pay booking totals for this and every later employee of this
                            ' employer, but a start value already read is still exported.
                            lkVakav = ConvertToInt32(ResStam(ResVakg, 15))
                            If lkVakav > 100 And lkVakav < 200 Then
                            Else
                                ResVakg = 0
                            End If
                        End If
                    Catch ex As Exception
                        MessBody = "Zoeken naar looncode voor vakantiegeld mislukt"
                        LL.Items.Add(MessBody)
                        Err.Clear()
                        ResVakg = 0
                    End Try

                    'bereken het saldo van de reservering per medewerker
                    Dim i5 As Integer = 0
                    Try
                        Do Until BoeknEind
                            ' reserveringen staan op loonkodes 950 + nummer reservering
                            i5 = i5 + 1                     ' Teller boekingen
                            LeesBoeking(i5)                 ' Lees ie in
                            If SL(1, 1) = "LEEG" Then       ' Als het einde bereikt is,
                                BoeknEind = True            ' Zorg dat er mee gestopt wordt
                            End If
                            For x = 20 To SlLaatste - 1
                                If ResVakg > 0 Then
                                    If Val(SL(x, 1)) = 950 + ResVakg Then
                                        SaldoVakgeldBegin = (SaldoVakgeldBegin + Val(SL(x, 3)))
                                    End If
                                    If Val(SL(x, 1)) = lkVakav Then
                                        SaldoVakgeldBegin = SaldoVakgeldBegin - Val((SL(x, 3)))
                                    End If
                                End If
                                If (Verlof1 > 0) Then
                                    If Val(SL(x, 1)) = 950 + Verlof1 Then
                                        saldoVerlofVorigBegin1 = saldoVerlofVorigBegin1 + Val(SL(x, 3)) - Val(SL(x, 4))
                                    End If
                                End If
                                If (Verlof2 > 0) Then
                                    If Val(SL(x, 1)) = 950 + Verlof2 Then
                                        saldoVerlofVorigBegin2 = saldoVerlofVorigBegin2 + Val(SL(x, 3)) - Val(SL(x, 4))
                                    End If
                                End If
                                If (Verlof3 > 0) Then
                                    If Val(SL(x, 1)) = 950 + Verlof3 Then
                                        saldoVerlofVorigBegin3 = saldoVerlofVorigBegin3 + Val(SL(x, 3)) - Val(SL(x, 4))
                                    End If
                                End If
                                If (Verlof4 > 0) Then
                                    If Val(SL(x, 1)) = 950 + Verlof4 Then
                                        saldoVerlofVorigBegin4 = saldoVerlofVorigBegin4 + Val(SL(x, 3)) - Val(SL(x, 4))
                                    End If
                                End If
                            Next x
                        Loop
                    Catch ex As Exception
                        ' Any failure during the scan sets all five balances back to 0, so
                        ' half-summed values are never exported.
                        MessBody = "Opbouwen reserveringen in boekingen mislukt"
                        SaldoVakgeldBegin = 0
                        saldoVerlofVorigBegin1 = 0
                        saldoVerlofVorigBegin2 = 0
                        saldoVerlofVorigBegin3 = 0
                        saldoVerlofVorigBegin4 = 0
                        LL.Items.Add(MessBody)
                        Err.Clear()
                    End Try

                    ''tussenstand Nmbrs opmaken
                    Fase = 1000
                    ' Each append below is one column, and their order is the column order of the
                    ' employee file; inserting or removing a field shifts every later column.
                    S2 = (lsnDebnr.Text & Veldscheider)         'Debiteurnummer
                    S2 += Bedrnr & Veldscheider           'Bedrijfnr
                    S2 += EmpNr & Veldscheider            'personeelnr
                    S2 += Emp(1) & Veldscheider           'naam
                    ' Emp(2) is padded to at least ten characters: the first ten, trimmed, are
                    ' written here, and the rest after position ten fills the column two places
                    ' further on. The padding keeps both Substring calls in range for short
                    ' values.
                    S2 += (Emp(2) & "          ").Substring(0, 10).Trim & Veldscheider        'voorletters 

                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += (Emp(2) & Space(10)).Substring(10).Trim & Veldscheider
                    ' The first character of Emp(11) maps "1" to "2", "2" to "1" and anything else
                    ' to "10". The second character maps "M" to "1", "V" to "2" and anything else
                    ' to "1", and characters 2 to 5 are written further on. Emp(11) therefore
                    ' needs at least six characters or Substring throws.
                    If Emp(11).Substring(0, 1) = "1" Then
                        S2 += "2" & Veldscheider                    'BurgerlijkeStaat
                    ElseIf Emp(11).Substring(0, 1) = "2" Then
                        S2 += "1" & Veldscheider
                    Else
                        S2 += "10" & Veldscheider
                    End If
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "1" & Veldscheider                'NAAMSamenstelling
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += Emp(28).Trim & Veldscheider
                    S2 += Emp(9).Replace(".", "") & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += Beperk(Emp(8)).Trim & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += Beperk(Emp(26)) & Veldscheider
                    If Emp(11).Substring(1, 1) = "M" Then
                        S2 += "1" & Veldscheider                'CodeGeslacht
                    ElseIf Emp(11).Substring(1, 1) = "V" Then
                        S2 += "2" & Veldscheider
                    Else
                        S2 += "1" & Veldscheider
                    End If

                    Fase = 1010
                    S2 += Emp(10).Replace("/", "-") & Veldscheider           'geboortedatum
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += Emp(11).Substring(2, 4) & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += Emp(5) & Veldscheider
                    S2 += Emp(3) & Veldscheider
                    Fase = 1020

                    ' Same house-number split as in the employer row: the first "-", else the
                    ' first space, separates number and addition.
                    intFWLcode = InStr(Emp(4), "-")
                    If intFWLcode = 0 Then intFWLcode = InStr(Emp(4), " ")
                    Dim huisnr = ""
                    Dim toevoegingWn = ""
                    If intFWLcode > 0 Then
                        huisnr = Emp(4).Substring(0, intFWLcode - 1)
                        toevoegingWn = Emp(4).Substring(intFWLcode)
                    Else
                        huisnr = Emp(4).Trim
                        toevoegingWn = ""
                    End If
                    S2 += huisnr & Veldscheider
                    S2 += toevoegingWn & Veldscheider

                    S2 += Emp(6) & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += Emp(7).Substring(0, 2) & Veldscheider

                    S2 += Emp(14).Replace("/", "-") & Veldscheider       'indienstdatum
                    ' Dates have "/" replaced by "-", and the placeholder "00-00-0000" becomes an
                    ' empty field.
                    Dim uitdienstdatum As String = Emp(19).Replace("/", "-")
                    If uitdienstdatum = "00-00-0000" Then
                        uitdienstdatum = ""
                    End If
                    S2 += uitdienstdatum & Veldscheider       'uitdienstdatum
                    S2 += "" & Veldscheider        'reden uitdienst
                    ' The third character of Emp(41) being "1" writes "B"; anything else writes
                    ' "O".
                    If Emp(41).Substring(2, 1) = "1" Then
                        S2 += "B" & Veldscheider
                    Else
                        S2 += "O" & Veldscheider
                    End If

                    If sociaalInformatie.SchriftelijkeAO = 1 Then
                        S2 += "Ja" & Veldscheider
                    Else
                        S2 += "Nee" & Veldscheider
                    End If
                    Dim eindcontractdat = Emp(15).Replace("/", "-")
                    If eindcontractdat = "00-00-0000" Then
                        eindcontractdat = ""
                    End If
                    ' The end date is also emptied when nothing but dashes and spaces remain, for
                    ' example "  -  -    ".
                    Dim geheel = eindcontractdat.Replace("-", "").Replace(" ", "")
                    If geheel = "" Then
                        eindcontractdat = ""
                    End If
                    S2 += eindcontractdat & Veldscheider       'eindecontractdatum 
                    Dim ancienniteitsdatum As String = Emp(44).Replace("/", "-")
                    If ancienniteitsdatum = "00-00-0000" Then
                        ancienniteitsdatum = ""
                    End If
                    S2 += ancienniteitsdatum & Veldscheider       'ancienniteitsdatum 
                    S2 += Emp(48) & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    Fase = 1030
                    ' Emp(86) holds seven 4-digit groups. The first is written as read; the other
                    ' six are divided by 100, so "0750" becomes 7.5 and is written "7,50". This
                    ' branch writes 15 cells: "1", the seven values, then seven empties.
                    If Emp(86).Length >= 28 Then            ' er is een rooster met opb uren
                        S2 += "1" & Veldscheider
                        S2 += GNmbrs(Val(Emp(86).Substring(0, 4))) & Veldscheider
                        S2 += GNmbrs(Val(Emp(86).Substring(4, 4)) / 100) & Veldscheider
                        S2 += GNmbrs(Val(Emp(86).Substring(8, 4)) / 100) & Veldscheider
                        S2 += GNmbrs(Val(Emp(86).Substring(12, 4)) / 100) & Veldscheider
                        S2 += GNmbrs(Val(Emp(86).Substring(16, 4)) / 100) & Veldscheider
                        S2 += GNmbrs(Val(Emp(86).Substring(20, 4)) / 100) & Veldscheider
                        S2 += GNmbrs(Val(Emp(86).Substring(24, 4)) / 100) & Veldscheider
                        S2 += "" & Veldscheider
                        S2 += "" & Veldscheider
                        S2 += "" & Veldscheider
                        S2 += "" & Veldscheider
                        S2 += "" & Veldscheider
                        S2 += "" & Veldscheider
                        S2 += "" & Veldscheider

                    Else                                    ' rooster met 1 waarde
                        ' Hours per week from Emp(93) are divided by the days code from Emp(92),
                        ' with 0 treated as 5, and rounded to two decimals. The result fills the
                        ' first N weekdays of both weeks: 36 hours with code 4 gives 9, written
                        ' "9,00" Monday to Thursday twice. Codes of 5 or more fill five days, and
                        ' zero hours gives 15 empty cells.
                        Dim urenpweek As Double = Val(Emp(93))
                        Dim DagsDeelKode As Double = Val(Emp(92))
                        If DagsDeelKode = 0 Then
                            DagsDeelKode = 5
                        End If
                        If urenpweek > 0 Then
                            S2 += "1" & Veldscheider
                            Dim uurParDag As Double = AfrondXDec(Val(Emp(93)) / DagsDeelKode, 2)

                            Select Case DagsDeelKode
                                Case Is >= 5
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                Case 4
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                Case 3
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                Case 2
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                Case 1
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += GNmbrs(uurParDag) & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                                    S2 += "" & Veldscheider
                            End Select

                        Else
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                        End If
                    End If

                    ' The salary group is three columns. Emp(91) above zero fills the first;
                    ' otherwise a first loon code of 100 or 101 fills it with the amount Wlk(2,
                    ' 1); failing both, the code search below may fill the third. When none
                    ' applies, all three stay empty.
                    Dim VaderOfMoeder As Boolean = False
                    If (Val(Emp(91)) > 0) Then
                        S2 += GNmbrs(Val(Emp(91))) & Veldscheider
                        S2 += "" & Veldscheider
                        S2 += "" & Veldscheider
                        VaderOfMoeder = True
                    Else
                        If (Val(Wlk(1, 1)) = 100 Or Val(Wlk(1, 1)) = 101) Then
                            Dim salaris As Double = Val(Wlk(2, 1))
                            'Procentuele verdeling bij deeltijd/extra deeltijd
                            If Not Val(WG(18)) = 0 And
                              Not Val(Emp(93)) = 0 And
                              Not Val(WG(18)) = Val(Emp(93)) Then
                                ' A salary of 2000 with WG(18) = 40 and Emp(93) = 32 becomes 2000
                                ' * 40 / 32 = 2500. The scaling is skipped when either value is
                                ' zero, which avoids dividing by zero, and when the two are equal.
                                salaris = salaris * Val(WG(18)) / Val(Emp(93))
                            End If
                            S2 += GNmbrs(salaris) & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            VaderOfMoeder = True
                        End If
                    End If

                    If (VaderOfMoeder = False) Then ' kijk of er een genoemde loonheffk is
                        Fase = 1040
                        Dim salariscode As Double = 0.0
                        Dim EenShow As Boolean = False

                        ' Each employee loon code is looked up in LK at row code minus 100.
                        ' Character 12 or 14 of column 4 being "J" puts Wlk(2, 1), the first
                        ' code's amount, into the third salary column.
                        For i = 1 To WlkLaatste
                            If Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 12, 1) = "J" Or _
                               Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 14, 1) = "J" Then
                                EenShow = True
                                Exit For
                            End If
                        Next i

                        Fase = 1050
                        If EenShow Then
                            salariscode = Val(Wlk(2, 1))
                            S2 += "" & Veldscheider
                            S2 += "" & Veldscheider
                            S2 += GNmbrs(salariscode) & Veldscheider
                            VaderOfMoeder = True
                        End If
                    End If

                    If VaderOfMoeder = False Then
                        S2 += "" & Veldscheider
                        S2 += "" & Veldscheider
                        S2 += "" & Veldscheider
                    End If
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    ' Emp(56) equal to 1 writes "0"; any other value writes "1".
                    If Val(Emp(56)) = 1 Then
                        S2 += "0" & Veldscheider
                    Else
                        S2 += "1" & Veldscheider
                    End If
                    Fase = 1070
                    ' The code starts as Emp(60). Each change date, Emp(63) and then Emp(65), is
                    ' completed with ditJaar; when it is a valid date lying before WG(28), giving
                    ' a positive DateDiff, the code switches to Emp(62) or Emp(64). The second
                    ' check runs last, so it wins when both dates have passed.
                    LKVerlofjaarAanvang = ConvertToInt32(Emp(60))
                    Dim diff As Long = 0
                    If IsDatum(Emp(63)) Then
                        diff = DateDiff("d", Emp(63) & "/" & ditJaar.ToString, WG(28), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                        If (diff > 0) Then              ' datum verlofjaar wisseling is verstreken
                            LKVerlofjaarAanvang = ConvertToInt32(Emp(62))       ' Nieuwe LK
                        End If
                    End If

                    Fase = 1080
                    If IsDatum(Emp(65)) Then
                        diff = DateDiff("d", Emp(65) & "/" & ditJaar.ToString, WG(28), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                        If (diff > 0) Then              ' datum verlofjaar wisseling is verstreken
                            LKVerlofjaarAanvang = ConvertToInt32(Emp(64))       ' Nieuwe LK
                        End If
                    End If
                    S2 += LKVerlofjaarAanvang.ToString & Veldscheider
                    Fase = 1090
                    ' Emp(68) equal to 1 writes "2"; anything else writes "1".
                    If Val(Emp(68)) = 1 Then
                        S2 += "2" & Veldscheider
                    Else
                        S2 += "1" & Veldscheider
                    End If
                    S2 += Emp(70) & Veldscheider
                    Fase = 1100
                    ' Only the first matching test counts, so order matters. The Emp(71) values
                    ' are tested first, with paired values giving the same code. Then come the
                    ' flags Emp(75), Emp(72) or Emp(78), Emp(76) or Emp(79), Emp(77), and
                    ' character 11 of Emp(58); when nothing matches, "0" is written.
                    kageoud = "0"
                    If Val(Emp(71)) = 1 Or Val(Emp(71)) = 7 Then
                        kageoud = "3"
                    ElseIf Val(Emp(71)) = 2 Or Val(Emp(71)) = 8 Then
                        kageoud = "5"
                    ElseIf Val(Emp(71)) = 3 Or Val(Emp(71)) = 9 Then
                        kageoud = "6"
                    ElseIf Val(Emp(71)) = 4 Or Val(Emp(71)) = 10 Then
                        kageoud = "7"
                    ElseIf Val(Emp(71)) = 6 Or Val(Emp(71)) = 12 Then
                        kageoud = "226"
                    ElseIf Val(Emp(71)) = 11 Then
                        kageoud = "227"
                    ElseIf Val(Emp(71)) = 5 Then
                        kageoud = "228"
                    ElseIf Val(Emp(75)) = 1 Then
                        kageoud = "210"
                    ElseIf Val(Emp(72)) = 1 Or Val(Emp(78)) = 1 Then
                        kageoud = "220"
                    ElseIf Val(Emp(76)) = 1 Or Val(Emp(79)) = 1 Then
                        kageoud = "221"
                    ElseIf Val(Emp(77)) = 1 Then
                        kageoud = "280"
                    ElseIf Emp(58).Substring(11, 1) = "1" Then
                        kageoud = "940"
                    End If
                    S2 += kageoud & Veldscheider
                    Fase = 1110
                    S2 += GNmbrs(Val(Emp(108))) & Veldscheider
                    ' Only an Emp(66) value starting with "B" is written, without that letter; an
                    ' empty value or any other first letter leaves the cell empty.
                    If Emp(66).Length > 0 Then
                        If Emp(66).Substring(0, 1) = "B" Then
                            S2 += Emp(66).Substring(1) & Veldscheider
                        Else
                            S2 += "" & Veldscheider
                        End If
                    Else
                        S2 += "" & Veldscheider
                    End If

                    Fase = 1120
                    ' Mid is 1-based, so this writes the fifth character of Emp(58).
                    S2 += Mid(Emp(58), 5, 1) & Veldscheider   ' verzekering
                    Dim wachtDagen As String = "0"
                    Dim j As Integer = 0
                    Dim BlnVerses As Boolean = False
                    ' WG is read in 30 blocks, i from 50 to 920 in steps of 30, where WG(i + 2)
                    ' holds a marker and WG(i + 1) a J or N. The block number j = (i - 20) / 30
                    ' counts from 1 (50 gives 1, 80 gives 2, 110 gives 3). Matching blocks set to
                    ' "N" are passed over, the first other one stops the search, and character j
                    ' of Emp(94) is written; with no such block, "0" is written.
                    For i = 50 To 920 Step 30
                        If WG(i + 2) = "WNSWE*" Then
                            j = ConvertToInt32((i - 20) / 30)
                            If WG(i + 1) = "N" Then
                                BlnVerses = False
                            Else
                                BlnVerses = True
                                Exit For
                            End If
                        End If
                    Next
                    If BlnVerses = True Then
                        wachtDagen = Mid(Emp(94), j, 1)
                    End If
                    S2 += wachtDagen & Veldscheider

                    Fase = 1130
                    Dim eiggevai As String = "0"
                    j = 0
                    BlnVerses = False
                    For i = 50 To 920 Step 30
                        ' Same block search as above for the second marker, again reading
                        ' character j of Emp(94).
                        If WG(i + 2) = "WNSWAOBASIS*" Then
                            j = ConvertToInt32((i - 20) / 30)
                            If WG(i + 1) = "N" Then
                                BlnVerses = False
                            Else
                                BlnVerses = True
                                Exit For
                            End If
                        End If
                    Next
                    If BlnVerses = True Then
                        eiggevai = Mid(Emp(94), j, 1)
                    End If
                    S2 += eiggevai & Veldscheider

                    Fase = 1140

                    Fase = 74
                    j = 0
                    ' Without an Exit For, the last matching block set to "J" decides j. Character
                    ' j of Emp(94) being "1" gives "K", otherwise "A". The flags Emp(72) or
                    ' Emp(78) then force "H", and Emp(76) or Emp(79) force "G".
                    For i = 50 To 920 Step 30
                        If WG(i + 2) = "WNSZVW*" And WG(i + 1) = "J" Then
                            j = ConvertToInt32((i - 20) / 30)
                        End If
                    Next i

                    Oude = "N"
                    Dim zwwgdpo As String = "N"
                    If j > 0 Then
                        If Mid(Emp(94), j, 1) = "1" Then
                            Oude = "J"
                        End If
                    End If

                    If Oude = "J" Then
                        zwwgdpo = "K"
                    Else
                        zwwgdpo = "A"
                    End If
                    Fase = 1150
                    If Val(Emp(72)) = 1 Then
                        zwwgdpo = "H"
                    ElseIf Val(Emp(78)) = 1 Then
                        zwwgdpo = "H"
                    ElseIf Val(Emp(76)) = 1 Then
                        zwwgdpo = "G"
                    ElseIf Val(Emp(79)) = 1 Then
                        zwwgdpo = "G"
                    End If
                    Fase = 1160
                    j = 0
                    For i = 50 To 920 Step 30
                        ' A second marker is searched the same way. When its Emp(94) character is
                        ' "1", "A" becomes "M", "K" becomes "N", and "H" or "G" become "M";
                        ' otherwise the first result stays. Character 21 of Emp(58) being "1"
                        ' overrides everything with "L", and the next cell is "3" only for "M".
                        If WG(i + 2) = "WNSZVWV*" AndAlso WG(i + 1) = "J" Then
                            j = ConvertToInt32((i - 20) / 30)
                        End If
                    Next i
                    Oude = "N"
                    If j > 0 Then
                        If Mid(Emp(94), j, 1) = "1" Then
                            Oude = "J"
                        End If
                    End If

                    If Oude = "J" Then
                        If zwwgdpo = "A" Then
                            Oude = "M"
                        Else
                            If zwwgdpo = "K" Then
                                Oude = "N"
                            Else
                                Oude = "M"
                            End If
                        End If
                    Else
                        Oude = zwwgdpo
                    End If
                    Fase = 1180
                    If Emp(58).Substring(21, 1) = "1" Then
                        Oude = "L"
                    End If

                    S2 += Oude & Veldscheider       ' code zvw

                    If Oude = "M" Then
                        S2 += "3" & Veldscheider
                    Else
                        S2 += "1" & Veldscheider
                    End If

                    Fase = 1190

                    intFWLcode = InStr(Emp(45), "-")                        'Codecao
                    If intFWLcode > 0 Then
                        S2 += Emp(45).Substring(0, intFWLcode - 1).Trim & Veldscheider
                    Else
                        S2 += "9999" & Veldscheider
                    End If

                    S2 += Emp(37).Trim & Veldscheider
                    Fase = 1200
                    Oude = "0"
                    ' The first of Emp(80)'s first four characters that equals "1" picks 14, 15,
                    ' 16 or 17; a shorter value, or no "1", gives "0".
                    If Emp(80).Length >= 4 Then
                        If (Emp(80) & "   ").Substring(0, 1) = "1" Then
                            Oude = "14"
                        ElseIf (Emp(80) & "   ").Substring(1, 1) = "1" Then
                            Oude = "15"
                        ElseIf (Emp(80) & "   ").Substring(2, 1) = "1" Then
                            Oude = "16"
                        ElseIf (Emp(80) & "   ").Substring(3, 1) = "1" Then
                            Oude = "17"
                        End If
                    End If

                    S2 += Oude & Veldscheider
                    Fase = 1210
                    ' The first character of Emp(41) maps 1 to A, 2 to B, 4 to D and 5 to E; any
                    ' other character writes "0".
                    Select Case Emp(41).Substring(0, 1)
                        Case "1"
                            Oude = "A"
                        Case "2"
                            Oude = "B"
                        Case "4"
                            Oude = "D"
                        Case "5"
                            Oude = "E"
                        Case Else
                            Oude = "0"
                    End Select
                    S2 += Oude & Veldscheider

                    Fase = 1220
                    Oude = Emp(42)

                    If Val(Oude) > 6 Then
                        Select Case Val(Emp(42))
                            Case 7
                                Oude = "17"
                            Case 8
                                Oude = "18"
                            Case 9
                                Oude = "19"
                            Case 10
                                Oude = "38"
                            Case 11
                                Oude = "40"
                            Case 12
                                Oude = "41"
                            Case 13
                                Oude = "42"
                        End Select
                    End If
                    S2 += "" & Veldscheider
                    S2 += Emp(40).Substring(0, 2) & Veldscheider       'CDUITvwd
                    S2 += "" & Veldscheider

                    Fase = 1230
                    ' Values longer than 46 characters give two cells in the same order as the
                    ' employer row: characters 34 to 44 first, then 0 to 33. Shorter values give
                    ' two empty cells, so no padding is needed here.
                    If Emp(16).Length > 46 Then
                        S2 += Emp(16).Substring(34, 11).Trim & Veldscheider
                        S2 += Emp(16).Substring(0, 34).Trim & Veldscheider
                    Else
                        S2 += "" & Veldscheider
                        S2 += "" & Veldscheider
                    End If

                    If Emp(27).Length > 46 Then
                        S2 += Emp(27).Substring(34, 11).Trim & Veldscheider
                        S2 += Emp(27).Substring(0, 34).Trim & Veldscheider
                    Else
                        S2 += "" & Veldscheider
                        S2 += "" & Veldscheider
                    End If


                    ' The zero test runs on the formatted text with its comma turned back into a
                    ' dot for Val. A balance that rounds to 0,00, such as 0.004, is therefore
                    ' written as an empty cell, and the same rule holds for the four leave
                    ' balances below.
                    If Val(GNmbrs(SaldoVakgeldBegin).Replace(",", ".")) = 0 Then
                        S2 += "" & Veldscheider
                    Else
                        S2 += GNmbrs(SaldoVakgeldBegin) & Veldscheider
                    End If

                    Dim wl3 As Boolean = False
                    ' The fourth character of Emp(111) being "J" writes "3"; a shorter value or
                    ' any other character writes "9".
                    If Emp(111).Length >= 4 Then
                        If Emp(111).Substring(3, 1) = "J" Then
                            S2 += "3" & Veldscheider
                            wl3 = True
                        End If
                    End If
                    If wl3 = False Then
                        S2 += "9" & Veldscheider
                    End If

                    If Val(GNmbrs(saldoVerlofVorigBegin1).Replace(",", ".")) = 0 Then
                        S2 += "" & Veldscheider
                    Else
                        S2 += GNmbrs(saldoVerlofVorigBegin1) & Veldscheider

                    End If
                    If Val(GNmbrs(saldoVerlofVorigBegin2).Replace(",", ".")) = 0 Then
                        S2 += "" & Veldscheider
                    Else
                        S2 += GNmbrs(saldoVerlofVorigBegin2) & Veldscheider

                    End If
                    If Val(GNmbrs(saldoVerlofVorigBegin3).Replace(",", ".")) = 0 Then
                        S2 += "" & Veldscheider
                    Else
                        S2 += GNmbrs(saldoVerlofVorigBegin3) & Veldscheider

                    End If
                    If Val(GNmbrs(saldoVerlofVorigBegin4).Replace(",", ".")) = 0 Then
                        S2 += "" & Veldscheider
                    Else
                        S2 += GNmbrs(saldoVerlofVorigBegin4) & Veldscheider

                    End If
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    S2 += "" & Veldscheider
                    ' The last field gets no separator, so the row ends cleanly before the line
                    ' break.
                    S2 += ""
                    Fase = 2299
                    S2 += Environment.NewLine
                    Fase = 2320
                    ErBnaam = FilenameEmps
                    Using outputEmps As StreamWriter = New StreamWriter(FilenameEmps, True)
                        outputEmps.Write(S2)
                    End Using
                End If
                ' Moves the bar once for every index entry, exported or skipped, so it reaches its
                ' maximum.
                PBemp.PerformStep()
                Me.Refresh()
                Me.Refresh()
                Pause(1)

            Next EmpTeller

            Fase = 9999
        Catch ex As Exception
            ' Logs the stage and error text to LL and sets Foutmelding; the rest of this
            ' employer's employees are skipped, and the rows already appended stay in the files.
            ErModule = "ExportSZ - frm_Export - ExpEenWerkgever"
            LL.Items.Add("Fout opgetreden in fase. " & Fase.ToString & " Kan fataal zijn voor deze administratie. ")
            LL.Items.Add(Err.Number.ToString & "---" & Err.Description)
            Foutmelding = True
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Writes amounts with two decimals and a comma. A negative value formats its absolute value
    ''' and puts "-" in front. DoubleToDecs's result has every dot turned into a comma. On an error
    ''' the raw ToString text is returned, which follows the current culture.
    ''' </summary>
    Private Function GNmbrs(ffG As Double) As String
        GNmbrs = ""
        Try
            If ffG < 0.0 Then
                GNmbrs = "-" & DoubleToDecs(Math.Abs(ffG), 2).Replace(".", ",")
            Else
                GNmbrs = DoubleToDecs(ffG, 2).Replace(".", ",")
            End If
        Catch ex As Exception
            ErModule = "ExportSZ - frm_Export - GNmbrs"
            ErPres()
            GNmbrs = ffG.ToString
        End Try
    End Function
    ''' <summary>
    ''' "12 A;x" gives "12", "abc;def" gives "abc", and an empty value stays empty. Used on fields
    ''' that must hold neither the field separator nor text after a space.
    ''' </summary>
    Private Function Beperk(ByVal Pb As String) As String
        ' knipt de tekst af vanaf ; en vanaf spatie

        Dim tekst As String = ""
        Dim tekst2 As String = ""
        Dim intFWLcode As Integer
        Try
            tekst2 = Pb
            intFWLcode = InStr(Pb, ";")
            If intFWLcode > 0 Then
                tekst2 = Pb.Substring(0, intFWLcode - 1)
            End If

            intFWLcode = InStr(tekst2, " ")
            If intFWLcode > 0 Then
                tekst2 = tekst2.Substring(0, intFWLcode - 1)
            End If
            tekst = tekst2

        Catch ex As Exception
            ErModule = "ExportSZ - frm_Export - beperk"
            ErPres()
            tekst = tekst2
        End Try
        Return tekst

    End Function
    ''' <summary>
    ''' Fills the 123 employee column names and writes them as the first line of the employee file;
    ''' names 1 to 122 are each followed by Veldscheider, and the last by Chr(13).
    ''' </summary>
    Private Sub HeadersEmp()
        Dim LAST As Integer
        Dim x As Integer
        Try
            HdrE(1) = "Debiteurnr"           'verplicht  altijd gevuld
            HdrE(2) = "Bedrijfnr"            'verplicht  altijd gevuld
            HdrE(3) = "Persnr"               'verplicht  altijd gevuld
            HdrE(4) = "Naam"                 'verplicht  altijd gevuld
            HdrE(5) = "Voorletters"          'verplicht  altijd gevuld
            HdrE(6) = "Roepnaam"
            HdrE(7) = "Voornamen"
            HdrE(8) = "Voorvoegsels"
            HdrE(9) = "BurgerlijkeStaat"
            HdrE(10) = "VoorvoegselsPartner"
            HdrE(11) = "NaamPartner"
            HdrE(12) = "NaamSamenstelling"  'verplicht  altijd gevuld
            HdrE(13) = "TituVoor"
            HdrE(14) = "TituAchter"
            HdrE(15) = "IdType"
            HdrE(16) = "IdNummer"
            HdrE(17) = "BSN"
            HdrE(18) = "TelefoonWerk"
            HdrE(19) = "MobielWerk"
            HdrE(20) = "TelefoonPrive"
            HdrE(21) = "MobielPrive"
            HdrE(22) = "Telefoonoverig"
            HdrE(23) = "EmailWerk"
            HdrE(24) = "EmailPrive"
            HdrE(25) = "Geslacht"
            HdrE(26) = "Geboortedatum"
            HdrE(27) = "Geboorteplaats"
            HdrE(28) = "CodeGeboorteland"
            HdrE(29) = "CodeNationaliteit"
            HdrE(30) = "NoodNaam"
            HdrE(31) = "NoodTelefoonnummer"
            HdrE(32) = "NoodRelatie"
            HdrE(33) = "Postcode"
            HdrE(34) = "Huisadres"
            HdrE(35) = "Huisnummer"
            HdrE(36) = "Huisnummertoev"
            HdrE(37) = "Plaats"
            HdrE(38) = "Provincie"
            HdrE(39) = "CodeLand"
            HdrE(40) = "Indienstdatum"    'verplicht  altijd gevuld
            HdrE(41) = "Uitdienstdatum"
            HdrE(42) = "Reden uitdienst"
            HdrE(43) = "CodeBepTd"
            HdrE(44) = "SchriftelijkContract"
            HdrE(45) = "EindeContract"
            HdrE(46) = "AncienniteitsDatum"
            HdrE(47) = "CodeFunctie"
            HdrE(48) = "CodeAfdeling"
            HdrE(49) = "CodeKostenplaats"
            HdrE(50) = "ManagerNr"
            HdrE(51) = "NrRooster"

            HdrE(52) = "ma"
            HdrE(53) = "di"
            HdrE(54) = "wo"
            HdrE(55) = "do"
            HdrE(56) = "vr"
            HdrE(57) = "za"
            HdrE(58) = "zo"
            HdrE(59) = "ma2"
            HdrE(60) = "di2"
            HdrE(61) = "wo2"
            HdrE(62) = "do2"
            HdrE(63) = "vr2"
            HdrE(64) = "za2"
            HdrE(65) = "zo2"
            HdrE(66) = "Stamsalaris"
            HdrE(67) = "BrutoSalarisPT"
            HdrE(68) = "BrutoUurloon"
            HdrE(69) = "NettoSalarisIncLC"
            HdrE(70) = "NettoSalarisExLC"
            HdrE(71) = "NettoloonIncLC"
            HdrE(72) = "NettoloonExLC"
            HdrE(73) = "Werkgeverslasten"
            HdrE(74) = "SalaristabelNr"
            HdrE(75) = "SalaristabelSchaalNr"
            HdrE(76) = "SalaristabelTredeNr"
            HdrE(77) = "SalaristabelPerVerh"
            HdrE(78) = "SalaristabelJaarVerh"
            HdrE(79) = "SalaristabelPercentage"
            HdrE(80) = "BrutoUurloon1"
            HdrE(81) = "BrutoUurloon2"
            HdrE(82) = "NettoUurloon1"
            HdrE(83) = "NettoUurloon2"
            HdrE(84) = "Loonheffing"
            HdrE(85) = "Lhkorting"
            HdrE(86) = "KleurTabel"
            HdrE(87) = "SoortInkomen"
            HdrE(88) = "SpecialeTabel"
            HdrE(89) = "JaarLoonBT"
            HdrE(90) = "AfwPercBT"
            HdrE(91) = "CodeZW"
            HdrE(92) = "CodeWW"
            HdrE(93) = "CodeWAO"
            HdrE(94) = "CodeZvw"
            HdrE(95) = "CodeIabZvw"
            HdrE(96) = "CodeCAO"
            HdrE(97) = "VolgnrInverh"
            HdrE(98) = "CodeLoonkostenvoordeel"
            HdrE(99) = "CodeInvlVpl"
            HdrE(100) = "CodeFsInd"
            HdrE(101) = "CodeAard"
            HdrE(102) = "Risicogroep"
            HdrE(103) = "BICStandaard"
            HdrE(104) = "IBANStandaard"
            HdrE(105) = "BIC2"
            HdrE(106) = "IBAN2"
            HdrE(107) = "SaldoVakantiegeld"
            HdrE(108) = "VakantiegeldBetaalwijze"
            HdrE(109) = "VerlofSaldoVorige1"
            HdrE(110) = "VerlofSaldoVorige2"
            HdrE(111) = "VerlofSaldoVorige3"
            HdrE(112) = "VerlofSaldoVorige4"
            HdrE(113) = "StartdatumLeaseautoWerknemer"
            HdrE(114) = "Cataloguswaarde"
            HdrE(115) = "Kenteken"
            HdrE(116) = "BijtellingReden"
            HdrE(117) = "BijtellingPerc"
            HdrE(118) = "BijdragePriveGebruik"
            HdrE(119) = "BijdrageNietAftrekbaar"
            HdrE(120) = "Reisafstand"
            HdrE(121) = "Opmerking1"
            HdrE(122) = "Opmerking2"
            HdrE(123) = "Opmerking3"
            ' LAST must equal the highest filled index, or the line would end early or carry empty
            ' names.
            LAST = 123

            ErBnaam = FilenameEmps
            Using outputEmps As StreamWriter = New StreamWriter(FilenameEmps, True)
                For x = 1 To LAST - 1
                    outputEmps.Write(HdrE(x) & Veldscheider)
                Next
                outputEmps.Write(HdrE(LAST) & Chr(13))
            End Using
        Catch ex As Exception
            ErModule = "ExportSZ - frm_Export - HeadersEmp"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the 107 employer column names and writes them as the first line of the employer file,
    ''' with the same separator and ending rule as HeadersEmp.
    ''' </summary>
    Private Sub HeadersWG()
        Const LAST As Integer = 107
        Dim x As Integer

        Try
            HdrW(1) = "Debiteurnr"           'verplicht  altijd gevuld
            HdrW(2) = "Bedrijfnr"            'verplicht  altijd gevuld
            HdrW(3) = "Naam"                 'verplicht  altijd gevuld
            HdrW(4) = "Telefoon"
            HdrW(5) = "Faxnr"
            HdrW(6) = "EmailAdres"
            HdrW(7) = "Website"
            HdrW(8) = "KvkNummer"
            HdrW(9) = "Loonmodel"
            HdrW(10) = "Urenmodel"
            HdrW(11) = "GrootboekRekSchema"
            HdrW(12) = "CAOModel"
            HdrW(13) = "DefaultBedrijfnr"

            HdrW(14) = "Adres"
            HdrW(15) = "Huisnummer"
            HdrW(16) = "Huisnummertoev"
            HdrW(17) = "Postcode"
            HdrW(18) = "Plaats"
            HdrW(19) = "ProvStaat"
            HdrW(20) = "CodeLand"
            HdrW(21) = "PostAdres"
            HdrW(22) = "PostHuisnummer"
            HdrW(23) = "PostHuisnummertoev"
            HdrW(24) = "PostPostcode"
            HdrW(25) = "PostPlaats"
            HdrW(26) = "ContactVoornaam"
            HdrW(27) = "ContactAchternaam"
            HdrW(28) = "Contacttelefoonnr"
            HdrW(29) = "ContactMobielnr"
            HdrW(30) = "ContactEmail"

            HdrW(31) = "BIC"
            HdrW(32) = "IBAN"
            HdrW(33) = "BankNaam"
            HdrW(34) = "BankPlaats"
            HdrW(35) = "BankPostcode"
            HdrW(36) = "BankTelefoon"
            HdrW(37) = "BankAdres"
            HdrW(38) = "BankLand"
            HdrW(39) = "LHNummer"
            HdrW(40) = "LoonaangifteTijdvak"
            HdrW(41) = "AangifteInhoudingsplichtigeNaam"
            HdrW(42) = "AangifteContactPersoon"
            HdrW(43) = "Startperiode"
            HdrW(44) = "Startjaar"
            HdrW(45) = "AangifteContactTelefoon"
            HdrW(46) = "PeriodeType"
            HdrW(47) = "Ma"
            HdrW(48) = "Di"
            HdrW(49) = "Wo"
            HdrW(50) = "Do"
            HdrW(51) = "Vr"
            HdrW(52) = "Za"
            HdrW(53) = "Zo"
            HdrW(54) = "Ma2"
            HdrW(55) = "Di2"
            HdrW(56) = "Wo2"
            HdrW(57) = "Do2"
            HdrW(58) = "Vr2"
            HdrW(59) = "Za2"
            HdrW(60) = "Zo2"
            HdrW(61) = "CalcMethUrenPeriode"
            HdrW(62) = "Ma21"
            HdrW(63) = "Di21"
            HdrW(64) = "Wo21"
            HdrW(65) = "Do21"
            HdrW(66) = "Vr21"
            HdrW(67) = "Za21"
            HdrW(68) = "Zo21"
            HdrW(69) = "Ma22"
            HdrW(70) = "Di22"
            HdrW(71) = "Wo22"
            HdrW(72) = "Do22"
            HdrW(73) = "Vr22"
            HdrW(74) = "Za22"
            HdrW(75) = "Zo22"
            HdrW(76) = "CalcMethUrenPeriode2"
            HdrW(77) = "CodeCAO"
            HdrW(78) = "Sector"
            HdrW(79) = "Risicogroep"
            HdrW(80) = "EigenRisicoWGA"
            HdrW(81) = "EigenRisicoZW"
            HdrW(82) = "PercWGAwg"
            HdrW(83) = "PercWGAwn"
            HdrW(84) = "PercZwWg"
            HdrW(85) = "ResVakGeldPerc"
            HdrW(86) = "ResVakGeldPerPayment"
            HdrW(87) = "ResVakGeldMin"
            HdrW(88) = "Res2Perc"
            HdrW(89) = "Res2PerPayment"
            HdrW(90) = "Res3Perc"
            HdrW(91) = "Res3PerPayment"
            HdrW(92) = "Res4Perc"
            HdrW(93) = "Res4PerPayment"
            HdrW(94) = "Boekhoudsoftware"
            HdrW(95) = "AutorunDag"
            HdrW(96) = "VerlofGroep1"
            HdrW(97) = "VerlofSaldo1Omschrijving"
            HdrW(98) = "VerlofSaldo1Fulltimesaldo"
            HdrW(99) = "VerlofSaldo1Afronding"
            HdrW(100) = "VerlofGroep2"
            HdrW(101) = "VerlofSaldo2Omschrijving"
            HdrW(102) = "VerlofSaldo2Fulltimesaldo"
            HdrW(103) = "VerlofSaldo2Afronding"
            HdrW(104) = "WorkflowInstellingennr"
            HdrW(105) = "Opmerking1"
            HdrW(106) = "Opmerking2"
            HdrW(107) = "Opmerking3"

            ErBnaam = FilenameEmps
            ' Opened in append mode, but the file was deleted just before, so this header line
            ' starts the file.
            Using outputWgs As StreamWriter = New StreamWriter(FilenameWgs, True)
                For x = 1 To LAST - 1
                    outputWgs.Write(HdrW(x) & Veldscheider)
                Next
                outputWgs.Write(HdrW(LAST) & Chr(13))
            End Using

        Catch ex As Exception
            ErModule = "ExportSZ - frm_Export - HeadersWg"
            ErPres()
        End Try

    End Sub

End Class
