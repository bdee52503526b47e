' Runs the last wizard step, which copies one or more payroll administrations from the source
' folder importSettings.bron into the target folder Pad and converts their records on the way. The
' first click of cmd_Volgende runs ImportActions. For each selected administration that is new or
' renumbered, it rebuilds the employer record (WerkGeverImportActions, WgConversies,
' KoppelLvpAlles). It then rewrites each selected employee and copies shared master and layout
' files. The second click records the conversion in instellingen and starts instell.exe. The
' routines share arrays and globals such as importGegevens, Emp, SL, lvp6, ResStam, Pad and Oude,
' so each must run after whatever fills what it reads.
Imports System.IO
Imports System.Math
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Imports LogiSal.GeneralVariables
Imports System.Windows.Forms
Imports System.Text


Public Class frm_07StartImport
    ''' <summary>
    ''' This list holds details about 1 or more administrations which can be imported.
    ''' </summary>
    Private listAdministraties As List(Of objAdministratie)
    ''' <summary>
    ''' Stores whether or not a WHK record is inserted in the Wh file of the administration currently being processed.
    ''' </summary>
    Private WHKingevoegd As Boolean

    ''' <summary>
    ''' Set the administraties to import
    ''' </summary>
    Public WriteOnly Property SetData As List(Of objAdministratie)
        Set(value As List(Of objAdministratie))
            ' The list is kept by reference, not copied. ImportActions reads its Count and walks
            ' it directly, so this property has to be set before Start is clicked.
            listAdministraties = value
        End Set
    End Property

#Region " Form Events "

    ''' <summary>
    ''' Handles key down for the form.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frm_07StartImport_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Fase and Erbnaam are shared markers set at the start of nearly every routine here. When
        ' something fails, the catch block sets ErModule to the routine's name and calls ErPres,
        ' so these markers identify the step that was running.
        Try
            Fase = 795
            Erbnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into a Tab keystroke, so pressing it moves the focus to the next
                ' control in tab order.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 both open the online help page for the topic held in localHelp. The
                ' page is started through the shell's default handler for the address.
                Process.Start("https://support.example/kennisbank/" + localHelp)
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - frm_07StartImport_KeyDown"
            Call ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the form before the import starts. It clears the employer and employee labels, sets
    ''' the window title to the import year, and preloads fund data and, in one year only, sector
    ''' data.
    ''' </summary>
    Private Sub frm_07StartImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 796
            Erbnaam = ""

            lblWg.Text = ""
            LblEmp.Text = ""
            ' The button text doubles as the state flag. cmd_Volgende_Click compares it
            ' (case-insensitively) with "START" to choose between running the import and
            ' finishing.
            cmd_Volgende.Text = "Start"

            Me.Text = "Importeren administraties uit " & importSettings.importJaar & "."
            lbl_FormTitle.Text = "Klik op START om het importeren van de administratie(s) te beginnen."
            ' Refresh repaints the titles before the file reads below, so they are visible while
            ' those reads run.
            Refresh()

            ' Fund data is read from fondsen.fix in the target folder only when that file exists.
            ' Without it the call is skipped and no message is logged.
            If File.Exists(Pad & "fondsen.fix") = True Then
                Call LeesFondsen2006(True, Pad & "fondsen.fix")
            End If
            ' Sector data is read only when ditJaar equals 2020. In every other year LeesSectoren
            ' is not called from here.
            If ditJaar = 2020 Then Call LeesSectoren()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - frm_07StartImport_Load"
            Call ErPres()
        End Try
    End Sub
    Private Sub frm_07StartImport_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        Try
            Fase = 797
            Erbnaam = ""
            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - frm_07StartImport_Paint"
            Call ErPres()
        End Try
    End Sub
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 798
            Erbnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - frm_07StartImport_Paint"
            Call ErPres()
        End Try
    End Sub
    Private Sub cmd_Vorige_Click(sender As Object, e As EventArgs) Handles cmd_Vorige.Click
        Try
            Fase = 799
            Erbnaam = ""

            ' The previous wizard form is looked up by name and shown again before this one
            ' closes. If that form is no longer open, the lookup gives Nothing and the property
            ' access throws, which the catch reports.
            Application.OpenForms.Item("frm_06Confirm").Visible = True

            Me.Close()

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - cmd_Vorige_Click"
            Call ErPres()
        End Try
    End Sub

#End Region

#Region " Subs "

    ''' <summary>
    ''' Drives the whole import on the UI thread. It sets up the progress bar, logs source and
    ''' target, and copies program settings when asked. It then processes every selected
    ''' administration and its employees, imports the shared master and layout files, and leaves
    ''' only the finish button usable.
    ''' </summary>
    Private Sub ImportActions()
        Try
            Fase = 3
            Erbnaam = ""
            Refresh()
            ' Application.DoEvents lets the form repaint and handle pending messages, because the
            ' import blocks the UI thread until it finishes.
            Application.DoEvents()

            ' IMPORT Administratie Gegevens and Employee data
            ' ===========================================
            Fase = 5

            ' The progress bar is shown only when there is more than one administration. With a
            ' single one it stays hidden, although the loop below still raises its Value.
            If listAdministraties.Count > 1 Then
                PB1.Minimum = 0
                ' Maximum equals the number of administrations because the loop adds 1 per
                ' administration. With three administrations, Value goes 1, 2, 3 and ends exactly
                ' at Maximum.
                PB1.Maximum = listAdministraties.Count
                PB1.Value = 0
                PB1.Visible = True
                Refresh()
            End If
            Fase = 6
            lst_Log.Items.Add("Bron = " & importSettings.bron)
            lst_Log.Items.Add("Doel = " & Pad)

            Fase = 7
            ' Settings from instel.kop are copied once, before any administration is processed.
            ' This happens when the password import is chosen or when VJKleinelic is set.
            If importSettings.importWachtwoord = True Or VJKleinelic = True Then
                Fase = 9
                Call ZetInstellingenOver()
            End If

            For Each administratie As objAdministratie In listAdministraties
                ' The bar is advanced for every administration in the list, selected or not, so it
                ' reaches Maximum when the loop ends.
                Fase = 101 : PB1.Value = PB1.Value + 1
                If administratie.userSelected = True Then
                    Fase = 103
                    Application.DoEvents()
                    Refresh()
                    lst_Log.Items.Add(" ")
                    lst_Log.Items.Add("Importeren van administratie " & administratie.nummer)
                    'Code toegevoegd om for de import het werkgeversnummer te tonen.
                    lblWg.Text = administratie.nummer
                    ' An administration that is new, or that gets a new number, goes through the
                    ' full employer conversion and the work-cost import. Any other administration
                    ' already exists in the target. For it, only its wage codes and employer
                    ' master data are loaded, so the employee step below has what it needs.
                    If administratie.nieuw = True Or administratie.nieuwNummer <> Nothing Then
                        Call WerkGeverImportActions(administratie)
                        Call WkrImportActions(administratie)
                    Else
                        Call LeesLoonCodeForImport(administratie)
                        ' Oud bestand in wgnr passen om Emp gegevens lezen te kunnen
                        WgNr = administratie.nummer
                        ' LeesWgStam takes no arguments, so the administration number reaches it
                        ' through the shared WgNr assigned just above. The SectorID it leaves
                        ' behind is kept in Oude.
                        Call LeesWgStam()
                        Oude = SectorID
                    End If
                    ' Erbnaam is set before and after the call, so a failure report shows whether
                    ' it happened inside the employee processing or after it.
                    Erbnaam = "werknemerimportactions"
                    Call WerkNemerImportActions(administratie)
                    Erbnaam = "uit werknemerimportactions"
                End If
            Next

            ' Master and layout files are shared by all administrations, so they are imported
            ' once, after the loop. The whole step is skipped when only a single employee is being
            ' added.
            If importSettings.importEenWerknemerBij = False Then
                Call ImportMasterGegevens()
                If importSettings.importLayOut = True Then Call importLayOutGegevens()
            End If

            lbl_FormTitle.Text = "Klaar. Bekijk vooral de hoofdletters in het logboek." & Environment.NewLine & "Klik op Voltooien om te starten met het reorganiseren van de bestanden."
            ' After a completed run, Einde and Vorige are disabled, so the only way on is the
            ' finish click of cmd_Volgende.
            cmd_Einde.Enabled = False
            cmd_Vorige.Enabled = False
        Catch ex As Exception
            ' The cursor is reset here because cmd_Volgende_Click switched to the wait cursor
            ' before calling this routine.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ErModule = "LS_ImpAdm - frm_07StartImport - ImportActions"
            Call ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Copies four values from the source instel.kop into instellingen and saves them with
    ''' WriteFile. The values are the password, the printer name, the SMTP server and, when
    ''' VJKleinelic is set, the small-licence value. Each is taken from a fixed line of the file
    ''' with double quotes removed.
    ''' </summary>
    Private Sub ZetInstellingenOver()
        Dim lijn As String
        Dim waarde As String = ""

        Try
            Fase = 831
            ' Erbnaam holds the full source path. It is used both to open the file and as error
            ' context if reading fails.
            Erbnaam = importSettings.bron & "instel.kop"

            ' Without instel.kop, the step is logged and left, and instellingen is not written at
            ' all.
            If File.Exists(Erbnaam) = False Then
                lst_Log.Items.Add("Instel.kop niet gevonden en niet gekopieerd")
                Exit Sub
            End If

            Using lezen As New StreamReader(Erbnaam)
                ' Only the first 23 lines are read. Because each wanted value sits on its own line
                ' number (11, 16, 20 or 23), the order of the tests below does not matter.
                For lijnNr = 1 To 23
                    lijn = lezen.ReadLine
                    If lijnNr = 20 Then
                        'Wachtwoord
                        instellingen.wachtWoord = lijn.Replace("""", "")
                    ElseIf lijnNr = 23 Then
                        'Printer naam
                        instellingen.printerNaam = lijn.Replace("""", "")
                    ElseIf lijnNr = 11 Then
                        'Smtp server
                        instellingen.smtpMail = lijn.Replace("""", "")
                    ElseIf lijnNr = 16 And VJKleinelic = True Then
                        'Kleine licentie
                        waarde = lijn.Replace("""", "")
                        instellingen.kleineLicentie = waarde
                        lst_Log.Items.Add("Kleine licentie gezet op " & waarde)
                    End If
                Next
            End Using

            ' All values are gathered first and written in one WriteFile call, so a failure
            ' partway through the file leaves the stored settings unchanged.
            Call instellingen.WriteFile(gebruiker)
            lst_Log.Items.Add("Printen/Wachtwoord/Smtp overgezet")

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - ZetInstellingenOver"
            Call ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Handles both phases of the main button. While its text is Start, it runs the import and
    ''' relabels itself Voltooien. On the next click, it marks the conversion in instellingen,
    ''' starts the settings program and closes every wizard form.
    ''' </summary>
    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 832
            Erbnaam = ""

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' ToUpper makes the label "Start" set in the Load handler match "START". Any other
            ' text, such as Voltooien, leads to the finishing branch.
            If cmd_Volgende.Text.ToUpper = "START" Then
                lbl_FormTitle.Text = "Het importeren van de administratie(s) wordt nu uitgevoerd.." & Environment.NewLine & "Een moment a.u.b"
                Refresh()
                Application.DoEvents()
                ' Errors inside ImportActions are caught there. The button is therefore relabelled
                ' Voltooien even when the import stopped partway.
                Call ImportActions()
                cmd_Volgende.Text = "Voltooien"
                lblWg.Visible = False
                LblEmp.Visible = False
                Refresh()
            Else
                instellingen.keuzeMenu = "VanJaarX"
                ' InStr returns 0 when the text is absent. If the year is missing from
                ' conversieID, the whole value is replaced by the year, which drops any letters it
                ' held. Example: "2019MGWL" with ditJaar 2020 becomes "2020", and the lines below
                ' rebuild it to "2020MWL", or "2020MGWL" when licence data was imported.
                If InStr(instellingen.conversieID, ditJaar.ToString) < 1 Then instellingen.conversieID = ditJaar.ToString
                ' Each marker letter is appended only when it is not present yet, so running the
                ' finish step twice does not duplicate letters.
                If InStr(instellingen.conversieID, "M") < 1 Then instellingen.conversieID &= "M"
                If importSettings.importLicentieGegevens = True Then
                    If InStr(instellingen.conversieID, "G") < 1 Then instellingen.conversieID &= "G"
                End If
                If InStr(instellingen.conversieID, "W") < 1 Then instellingen.conversieID &= "W"
                If InStr(instellingen.conversieID, "L") < 1 Then instellingen.conversieID &= "L"
                instellingen.WriteFile(gebruiker)
                Application.DoEvents()
                Erbnaam = Pad & "instell.exe"
                ' The settings program is started from the target folder, with the login name of
                ' the current user as its only argument.
                Process.Start(Erbnaam, gebruiker.loginNaam)
                ' The earlier wizard forms are closed through their default instances before this
                ' form closes itself.
                frm_01Start.Close()
                frm_02WerkGevers.Close()
                frm_03KiesWerkGever.Close()
                frm_041EenWerkGever.Close()
                frm_042ControleWerkNemers.Close()
                frm_04ControleEenWerkGever.Close()
                frm_04ControleWerkGevers.Close()
                frm_05ImportOptions.Close()
                frm_06Confirm.Close()
                Me.Close()
            End If

            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ErModule = "LS_ImpAdm - frm_07StartImport - cmd_Volgende_Click"
            Call ErPres()
        End Try
    End Sub

#Region " WerkGever "

    ''' <summary>
    ''' Converts and writes the employer side of one administration. It reads wg.dat into
    ''' importGegevens and adjusts the leap-year end date, one 50-character code field and the next
    ''' employee number. It then loads reservations and wage codes, creates the target folder, and
    ''' converts when the years differ. Finally it writes the employer files and copies the
    ''' remaining per-administration files.
    ''' </summary>
    Private Sub WerkGeverImportActions(administratie As objAdministratie)
        Try
            Fase = 833
            Erbnaam = ""

            ' IMPORT Administratie Gegevens and Employee data
            Fase = 2
            ' importGegevens must be filled here first, because every step below, and WgConversies
            ' and KoppelLvpAlles, read and change its entries in place.
            Call LeesWgForImport(administratie)

            Fase = 3
            SectorID = importGegevens(14)

            'Schrikkeljaar gevallen
            Fase = 5
            'Wanneer de vorige administratie of deze administratie in een schrikkeljaar valt,
            'moet de einddatum 28/02 of 29/02 (naar gelang schrikkeljaar) worden.
            If VorigJaarSchrikkeljaar AndAlso importGegevens(21).Substring(16, 5) = "29/02" Then
                importGegevens(21) = VervangDeelString(importGegevens(21), 17, "28/02")
            End If
            If DitJaarSchrikkeljaar AndAlso importGegevens(21).Substring(16, 5) = "28/02" Then
                importGegevens(21) = VervangDeelString(importGegevens(21), 17, "29/02")
            End If

            ' Oude is a shared scratch variable. Here it is overwritten with the adjusted entry
            ' 21.
            Oude = importGegevens(21)

            Fase = 6
            ' Entry 40 is padded with "0" at the end until it has at least 50 characters. Example:
            ' "1101" gains 46 zeros. A longer value is not shortened.
            Do While Len(importGegevens(40)) < 50
                importGegevens(40) &= "0"
            Loop

            Dim wgLK = importGegevens(40)

            Dim wgLkStringBuilder As New StringBuilder(wgLK)

            ' After padding, the entry has at least 50 characters, so Remove(47, 2) is in range.
            ' Characters 48 and 49 (counting from 1) are replaced by "00", and the length does not
            ' change.
            wgLkStringBuilder.Remove(47, 2)
            wgLkStringBuilder.Insert(47, "00")

            importGegevens(40) = wgLkStringBuilder.ToString

            Fase = 7
            Dim max_wn As Integer = 0
            ' Finds the highest employee number in the administration. The next free number is
            ' that value plus 1, and it stays 1 when the list is empty.
            For Each werkNemer As objWerknemer In administratie.listWerknemers
                If ConvertToInt32(werkNemer.nummer) > max_wn Then max_wn = ConvertToInt32(werkNemer.nummer)
            Next
            max_wn += 1
            Fase = 8
            If max_wn > ConvertToInt32(importGegevens(29)) Then
                ' The next number is stored as four digits with leading zeros by adding 10000 and
                ' dropping the first digit. Example: highest 37 gives 38, then "10038", then
                ' "0038". Entry 29 is changed only when this number is larger than the stored one.
                importGegevens(29) = (10000 + max_wn).ToString.Substring(1, 4)
            End If

            Fase = 30
            ' Lees reserveringen file + reset indeling
            Call LeesReserveringenForImport(administratie)
            Fase = 32
            ' Lees Loon Codes
            Call LeesLoonCodeForImport(administratie)

            Fase = 6
            ' A new administration keeps its number as its folder name, while any other
            ' administration that reaches this routine uses nieuwNummer. Directory.CreateDirectory
            ' does nothing when the folder already exists.
            If administratie.nieuw = True Then
                lst_Log.Items.Add("Maak pad " & Pad & administratie.nummer)
                Directory.CreateDirectory(Pad & administratie.nummer)
            Else
                lst_Log.Items.Add("Maak pad " & Pad & administratie.nieuwNummer)
                Directory.CreateDirectory(Pad & administratie.nieuwNummer)
            End If

            ' The conversion runs only when the import year differs from the booking year in
            ' instellingen. The two values are compared as text.
            If importSettings.importJaar.ToString <> instellingen.boekJaar Then
                Call WgConversies()
            End If

            Fase = 47
            '  Trim All Workgever Data
            For index As Integer = 1 To 10
                importGegevens(index) = importGegevens(index).Trim
            Next
            Fase = 51
            ' Val reads the leading number of entry 18 and gives 0 when that entry does not start
            ' with a number.
            WgUrenWk = Val(importGegevens(18))

            Fase = 53
            Fase = 57
            ' The order of these writes follows the order in which the data was prepared above:
            ' reservations, then the employer record, then wage codes, then the ledger.
            Call SchrijfReserveringenForImport(administratie)
            Fase = 61
            Call SchrijfWerkGeverForImport(administratie)
            Fase = 773
            Call SchrijfLoonCodesForImport(administratie)
            Fase = 801
            Call SchrijfGrootboekForImport(administratie)

            Fase = 69
            ' Each file is copied only when it exists in the source folder. Example:
            ' administration 123 with "AFD.dat" lands in Pad\123\123AFD.dat.
            Call SchrijfBestandForImport(administratie, administratie.directory & "\" & administratie.nummer & "grt2.dat", "GRT2.dat")

            Call SchrijfBestandForImport(administratie, administratie.directory & "\" & administratie.nummer & "afd.dat", "AFD.dat")
            Call SchrijfBestandForImport(administratie, administratie.directory & "\" & administratie.nummer & "grsl.dat", "GRSL.dat")
            Call SchrijfBestandForImport(administratie, administratie.directory & "\" & administratie.nummer & "te.dat", "TE.dat")

            Fase = 76
            ' The subsidy and final-balance files are copied only when the import year is the
            ' current year.
            If importSettings.huidigJaar = importSettings.importJaar Then
                Call SchrijfBestandForImport(administratie, administratie.directory & "\" & administratie.nummer & "subs.dat", "subs.dat")
                Call SchrijfBestandForImport(administratie, administratie.directory & "\" & administratie.nummer & "eindh.dat", "eindh.dat")
            End If

            Fase = 79
            ' The logo files are copied first, and then every journal (*.jrn), *.xlh and *.log
            ' file from the source administration folder.
            Call SchrijfLogosForImport(administratie)
            Call SchrijfJournaalPosten(administratie)
            Call SchrijfXlhFiles(administratie)
            Call SchrijfLogFiles(administratie)
            Fase = 99
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - WerkGeverImportActions"
            Call ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Reads every line of the administration's wg.dat into importGegevens, starting at index 1 and
    ''' with double quotes removed. importGegevensLaatste is then set to the number of lines read.
    ''' Example: a file of 950 lines fills indices 1 to 950, sets importGegevensLaatste to 950, and
    ''' leaves index 0 untouched.
    ''' </summary>
    Private Sub LeesWgForImport(administratie As objAdministratie)
        Dim lijn As Integer = 1

        Try
            Dim gelezen As String

            Fase = 834
            Erbnaam = administratie.directory & "\" & administratie.nummer & "wg.dat"

            Using lezen As StreamReader = New StreamReader(Erbnaam)
                ' Fase is set only once, to 1, before reading starts. It does not follow the line
                ' counter while the file is read.
                Fase = lijn

                Do While Not lezen.EndOfStream
                    gelezen = lezen.ReadLine
                    importGegevens(lijn) = gelezen.Replace("""", "")
                    lijn += 1
                Loop
            End Using

            importGegevensLaatste = lijn - 1

            ' wkrWit and wkrGroen are reset only here. Employee processing adds to them for the
            ' whole administration, so administrations that skip WerkGeverImportActions do not
            ' start from zero at this point.
            wkrWit = 0
            wkrGroen = 0
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - LeesWgForImport"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds up to 30 fund slots in importGegevens from the fund table lvp6. Slot t occupies the
    ''' block from t*30+20 to t*30+48, and its lvp6 row number sits in entry t*30+43. Example: slot
    ''' 1 reads its row number from entry 73 and writes entries 50 to 78, while slot 30 uses entry
    ''' 943. Slots whose row number is 0 are left unchanged.
    ''' </summary>
    Private Sub KoppelLvpAlles()
        Dim koppelNr As Integer = 0, FP As String, fondsSoort As String = ""
        Dim fondsSoort2 As String, fondsSoort3 As String

        Try
            Fase = 835
            Erbnaam = ""

            ' 30 ONDERNEMINGSFONDSEN VERWERKEN
            Fase = 1
            For t As Integer = 1 To 30
                ' The row number read here selects the lvp6 row whose columns feed every field of
                ' this slot below.
                koppelNr = ConvertToInt32(importGegevens(t * 30 + 43)) ' Code van inhouding
                If koppelNr <> 0 Then
                    Erbnaam = "Inh " & t & " Kopp " & koppelNr
                    If koppelNr = 1 Then
                        importGegevens(t * 30 + 20) = "Zvw wg-heffing"
                    ElseIf koppelNr = 5 Then
                        importGegevens(t * 30 + 20) = "Zvw bijdrage"
                    End If

                    Fase = 3
                    ' The two-character kind comes from lvp6 column 9: one character is doubled
                    ' ("W" becomes "WW"), two characters are kept, and any other length gives
                    ' "NN". When the column is Nothing, fondsSoort keeps the value left by the
                    ' previous slot, or "" for the first one.
                    If lvp6(koppelNr, 9) <> Nothing Then
                        If lvp6(koppelNr, 9).ToString.Length = 1 Then
                            fondsSoort = lvp6(koppelNr, 9) & lvp6(koppelNr, 9)
                        ElseIf lvp6(koppelNr, 9).ToString.Length = 2 Then
                            fondsSoort = lvp6(koppelNr, 9)
                        Else
                            fondsSoort = "NN"
                        End If
                    End If
                    If fondsSoort = "MM" Then fondsSoort = "TT"
                    Fase = 31
                    ' When column 5 is positive, the kind is followed by column 5 and column 21.
                    ' Column 5 passes through AddCharToString with "0", width 10 and Left. Column
                    ' 21 is a percentage times 100, so 7.5 gives "750", and "*" gives "0".
                    ' Otherwise the field becomes twenty zeros without the kind prefix.
                    If Val(lvp6(koppelNr, 5)) > 0 Then
                        fondsSoort &= AddCharToString(lvp6(koppelNr, 5), "0", 10, GeneralFunctions.StartPosition.Left, 0)
                        If lvp6(koppelNr, 21) = "*" Then
                            FP = "0"
                        Else
                            FP = (Val(lvp6(koppelNr, 21)) * 10 * 10).ToString
                        End If
                        FP = AddCharToString(FP, "0", 10, GeneralFunctions.StartPosition.Left, 0)
                        fondsSoort &= FP
                    Else
                        fondsSoort = "00000000000000000000"
                    End If
                    importGegevens(t * 30 + 23) = fondsSoort 'WGHEF345678

                    Fase = 4
                    importGegevens(t * 30 + 36) = "" ' verwijderen code inhouding grondslag

                    Fase = 4
                    ' The second field follows the same layout from columns 20, 6 and 22. Column
                    ' 20 equal to "8" gives kind "DD", and "MM" becomes "TT". When column 6 is not
                    ' positive, the field is "NN" followed by twenty zeros, so the kind prefix is
                    ' always present here.
                    If Val(lvp6(koppelNr, 6)) > 0 Then
                        If lvp6(koppelNr, 20) = "8" Then
                            fondsSoort2 = "DD"
                        ElseIf lvp6(koppelNr, 20).ToString.Length = 1 Then
                            fondsSoort2 = lvp6(koppelNr, 20) & lvp6(koppelNr, 20)
                        ElseIf Len(lvp6(koppelNr, 20)) = 2 Then
                            fondsSoort2 = lvp6(koppelNr, 20)
                        Else
                            fondsSoort2 = "DD"
                        End If
                        If fondsSoort2 = "MM" Then fondsSoort2 = "TT"
                        fondsSoort2 &= AddCharToString(lvp6(koppelNr, 6), "0", 10, GeneralFunctions.StartPosition.Left, 0)
                        If lvp6(koppelNr, 22) = "*" Then
                            FP = "0"
                        Else
                            FP = (Val(lvp6(koppelNr, 22)) * 10 * 10).ToString
                        End If
                        FP = AddCharToString(FP, "0", 10, GeneralFunctions.StartPosition.Left, 0)
                        fondsSoort2 &= FP
                    Else
                        fondsSoort2 = "NN" & "00000000000000000000"
                    End If
                    importGegevens(t * 30 + 24) = fondsSoort2
                    Fase = 51
                    ' The third field takes its kind from column 24, where "*" gives "DD", and its
                    ' amount from column 23. Unlike the first two fields, no percentage part is
                    ' appended.
                    If Val(lvp6(koppelNr, 23)) > 0 Then
                        If lvp6(koppelNr, 24) = "*" Then
                            fondsSoort3 = "DD"
                        ElseIf Len(lvp6(koppelNr, 24)) = 1 Then
                            fondsSoort3 = lvp6(koppelNr, 24) & lvp6(koppelNr, 24)
                        ElseIf Len(lvp6(koppelNr, 24)) = 2 Then
                            fondsSoort3 = lvp6(koppelNr, 24)
                        Else
                            fondsSoort3 = "NN"
                        End If
                        FP = AddCharToString(lvp6(koppelNr, 23), "0", 10, GeneralFunctions.StartPosition.Left, 0)
                        fondsSoort3 &= FP
                    Else
                        fondsSoort3 = "NN" & "00000000000000000000"
                    End If
                    importGegevens(t * 30 + 36) = fondsSoort3 ' Afdracht verminderd met inhouding

                    ' This test reads entry +22 before it is overwritten with lvp6 column 4
                    ' further down. It therefore sees the fund name that came from wg.dat, not the
                    ' new one.
                    Select Case importGegevens(t * 30 + 22)
                        Case "WNSWAOBASIS*"
                            ' Do Nothing here.
                        Case Else
                            importGegevens(t * 30 + 25) = lvp6(koppelNr, 7) 'UITVDATUM 
                    End Select

                    Fase = 7
                    importGegevens(t * 30 + 26) = lvp6(koppelNr, 8) 'cpm Einddatum

                    Fase = 8
                    ' "*" in column 10 leaves both targets unchanged. The codes BD, BU1, BU2, BK
                    ' and BJ go to entry +27, and any other value goes to entry +37 instead.
                    If lvp6(koppelNr, 10) <> "*" Then
                        Select Case lvp6(koppelNr, 10)
                            Case "BD"
                                importGegevens(t * 30 + 27) = lvp6(koppelNr, 10) 'VALGENGBRDTM
                            Case "BU1"
                                importGegevens(t * 30 + 27) = lvp6(koppelNr, 10) 'VALGENGBRDTM
                            Case "BU2"
                                importGegevens(t * 30 + 27) = lvp6(koppelNr, 10) 'VALGENGBRDTM
                            Case "BK"
                                importGegevens(t * 30 + 27) = lvp6(koppelNr, 10) 'VALGENGBRDTM
                            Case "BJ"
                                importGegevens(t * 30 + 27) = lvp6(koppelNr, 10) 'VALGENGBRDTM
                            Case Else
                                importGegevens(t * 30 + 37) = lvp6(koppelNr, 10) 'Extra
                        End Select
                    End If
                    Fase = 9
                    ' Column 11 is split into its first ten characters (entry +38) and its last
                    ' ten (entry +39). Example: a 21-character value gives characters 1 to 10 and
                    ' 12 to 21. A value shorter than ten characters makes Substring throw.
                    If lvp6(koppelNr, 11) <> Nothing AndAlso lvp6(koppelNr, 11) <> "*" Then
                        importGegevens(t * 30 + 38) = lvp6(koppelNr, 11).ToString.Substring(0, 10) 'VALGENGBRDTM
                        importGegevens(t * 30 + 39) = lvp6(koppelNr, 11).ToString.Substring(lvp6(koppelNr, 11).ToString.Length - 10) 'VALGENGBRDTM
                    End If
                    Fase = 10
                    If lvp6(koppelNr, 12) <> Nothing AndAlso lvp6(koppelNr, 12) <> "*" Then importGegevens(t * 30 + 33) = lvp6(koppelNr, 12) 'GEBRDTM
                    ' A "*" in column 19 clears entry +34, while Nothing leaves it as it was.
                    If lvp6(koppelNr, 19) <> Nothing Then

                        If lvp6(koppelNr, 19) <> "*" Then
                            importGegevens(t * 30 + 34) = lvp6(koppelNr, 19) '21jaar
                        Else
                            importGegevens(t * 30 + 34) = ""
                        End If
                    End If
                    Fase = 11
                    importGegevens(t * 30 + 35) = lvp6(koppelNr, 13) 'sbf
                    ' The fourth character of column 13 sets the calculation kind in entry +32. C
                    ' or V gives "C", D or P gives "P", and M gives "M". Any other character
                    ' leaves +32 unchanged, and a value shorter than four characters makes
                    ' Substring throw.
                    If lvp6(koppelNr, 13).Substring(3, 1) = "C" Or lvp6(koppelNr, 13).Substring(3, 1) = "V" Then
                        importGegevens(t * 30 + 32) = "C" ' additioneel bedrag op cumulatieve basis
                    ElseIf lvp6(koppelNr, 13).Substring(3, 1) = "D" Then
                        importGegevens(t * 30 + 32) = "P" ' Inhouding naar draagkracht
                    ElseIf lvp6(koppelNr, 13).Substring(3, 1) = "P" Then
                        importGegevens(t * 30 + 32) = "P" ' Inhouding naar draagkracht
                    ElseIf lvp6(koppelNr, 13).Substring(3, 1) = "M" Then
                        importGegevens(t * 30 + 32) = "M" ' Minimumloon
                    End If
                    Fase = 12
                    importGegevens(t * 30 + 31) = lvp6(koppelNr, 14) 'buitenbraak
                    Fase = 13
                    importGegevens(t * 30 + 22) = lvp6(koppelNr, 4) 'FONDS
                    Fase = 14
                    If lvp6(koppelNr, 17) <> Nothing Then

                        ' A value of at least 20 characters is copied only when its first five
                        ' characters plus "/" and the import year form a valid date. A longer
                        ' value that fails that test leaves entry +46 unchanged, and a shorter one
                        ' resets it to the zeroed layout.
                        If lvp6(koppelNr, 17).ToString.Length >= 20 Then
                            If IsDate(lvp6(koppelNr, 17).ToString.Substring(0, 5) & "/" & importSettings.importJaar) = True Then
                                importGegevens(t * 30 + 46) = lvp6(koppelNr, 17)
                            End If
                        Else
                            importGegevens(t * 30 + 46) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                        End If
                    End If

                    Fase = 15

                    Fase = 1555
                    ' Same rule as for column 17, applied to column 18 and entry +47.
                    If lvp6(koppelNr, 18) <> Nothing Then
                        If Len(lvp6(koppelNr, 18)) >= 20 Then
                            Fase = 1556
                            If IsDate(lvp6(koppelNr, 18).ToString.Substring(0, 5) & "/" & importSettings.importJaar) = True Then
                                importGegevens(t * 30 + 47) = lvp6(koppelNr, 18)
                            End If
                        Else
                            'Verborgen einddatum is nog leeg; vullen met "00/00" (legen) e.d.
                            'VERBORGENEINDDTM
                            importGegevens(t * 30 + 47) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                        End If
                    End If

                    ' This scans the whole importGegevens array, not just this slot, and runs
                    ' again for every active slot. Every entry equal to "WAO basis" becomes "Aof".
                    For c As Integer = 0 To UBound(importGegevens)
                        If importGegevens(c) = "WAO basis" Then importGegevens(c) = "Aof" 'berekeningswijze
                    Next

                    Fase = 16
                    ' The first test reads the fund name in +22, set from lvp6 above. The other
                    ' tests read +42. All tests are trimmed.
                    If AddCharToString(importGegevens(t * 30 + 22), " ", 10, GeneralFunctions.StartPosition.Right, 0).Trim = "WNSWA*" Then
                        importGegevens(t * 30 + 23) = AP(90).ToString
                        importGegevens(t * 30 + 24) = AP(95).ToString
                    ElseIf AddCharToString(importGegevens(t * 30 + 42), " ", 10, GeneralFunctions.StartPosition.Right, 0).Trim = "WNSWAO*" Then
                        importGegevens(t * 30 + 23) = AP(120).ToString
                        importGegevens(t * 30 + 24) = AP(125).ToString
                    ElseIf AddCharToString(importGegevens(t * 30 + 42), " ", 10, GeneralFunctions.StartPosition.Right, 0).Trim = "WNSWAODIFF*" Then
                        importGegevens(t * 30 + 23) = AP(120).ToString
                        importGegevens(t * 30 + 24) = AP(125).ToString
                    ElseIf AddCharToString(importGegevens(t * 30 + 42), " ", 10, GeneralFunctions.StartPosition.Right, 0).Trim = "WNSWE*" Then
                        importGegevens(t * 30 + 23) = AP(100).ToString
                        importGegevens(t * 30 + 24) = AP(105).ToString
                    ElseIf AddCharToString(importGegevens(t * 30 + 42), " ", 10, GeneralFunctions.StartPosition.Right, 0).Trim = "WNSZVW*" Then
                        importGegevens(t * 30 + 23) = AP(110).ToString
                        importGegevens(t * 30 + 24) = AP(115).ToString
                    ElseIf AddCharToString(importGegevens(t * 30 + 42), " ", 10, GeneralFunctions.StartPosition.Right, 0).Trim = "WNSZVWV*" Then
                        importGegevens(t * 30 + 23) = AP(110).ToString
                        importGegevens(t * 30 + 24) = AP(115).ToString
                    End If
                    Fase = 17
                    If lvp6(koppelNr, 15) <> Nothing Then
                        Dim hknotop As Integer = 0
                        ' "SR=" is searched case-insensitively. IndexOf is zero-based and Mid is
                        ' one-based, so hknotop + 4 points at the first character after "SR=".
                        ' Example: "XX SR=12345" gives index 3, Mid from 7, and "SRCODE=12345".
                        hknotop = lvp6(koppelNr, 15).ToString.ToUpper().IndexOf("SR=")
                        If hknotop <> -1 Then
                            importGegevens(t * 30 + 48) = "SRCODE=" & Mid(lvp6(koppelNr, 15), hknotop + 4, 5)
                        End If
                    End If
                    Fase = 18
                    ' The first character of column 16 sets entry +41 and the second sets entry
                    ' +40. In both, J gives "1" and N gives "0", and any other character leaves
                    ' the entry unchanged.
                    If Strings.Left(lvp6(koppelNr, 16), 1) = "J" Then
                        importGegevens(t * 30 + 41) = "1"
                    ElseIf Strings.Left(lvp6(koppelNr, 16), 1) = "N" Then
                        importGegevens(t * 30 + 41) = "0"
                    End If

                    If Mid(lvp6(koppelNr, 16), 2, 1) = "J" Then
                        importGegevens(t * 30 + 40) = "1"
                    ElseIf Mid(lvp6(koppelNr, 16), 2, 1) = "N" Then
                        importGegevens(t * 30 + 40) = "0"
                    End If

                End If
            Next
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - KoppelLvpAlles"
            Call ErPres()
        End Try
    End Sub

#End Region

#Region " WerkNemer "

    ''' <summary>
    ''' Imports every selected employee of one administration. It reads the employee record into Emp
    ''' from the source folder and skips employees that fail WerkNemerChecks. It copies their LK and
    ''' TE files, normalises a series of Emp fields, recalculates the accumulated amounts and writes
    ''' the record. Employees with an expired income code are collected for a single message at the
    ''' end.
    ''' </summary>
    Private Sub WerkNemerImportActions(administratie As objAdministratie)
        Try
            Dim aantalTe As Integer = 0
            Fase = 4
            Erbnaam = ""

            Dim ontslagWachtWoord As String = ""

            ' Reservations are loaded here again because administrations that skip
            ' WerkGeverImportActions have not loaded them yet. GetJaarloonVakantieGeldSnipperdagen
            ' reads ResStam.
            Call LeesReserveringenForImport(administratie)

            For Each werkNemer As objWerknemer In administratie.listWerknemers

                If werkNemer.userSelected = True Then
                    Fase = 102
                    lst_Log.Items.Add("Werknemer " & werkNemer.nummer & " " & werkNemer.naam)
                    LblEmp.Text = werkNemer.nummer & " " & werkNemer.naam
                    WgNr = administratie.nummer
                    EmpNr = werkNemer.nummer
                    ' LeesEmpStam takes no arguments and works from the shared WgNr, EmpNr and
                    ' Pad. Pad is therefore pointed at the source folder for the read and restored
                    ' from Oude right after.
                    Oude = Pad
                    Pad = importSettings.bron
                    Call LeesEmpStam()
                    Pad = Oude
                    If WerkNemerChecks(werkNemer) = True Then

                        Fase = 105
                        ' Schrijf SubFiles terug

                        Call SchrijfWerknemerBestand(administratie, werkNemer, "LK")
                        Call SchrijfWerknemerBestand(administratie, werkNemer, "TE")

                        Fase = 115
                        Erbnaam = "emp93 " & Emp(93)
                        Emp(93) = Emp(93).Trim
                        ' Only the first space inside Emp(93) is removed after trimming. Example:
                        ' "AB 12" gives InStr 3, then Left 2 ("AB") joined with Right 2 ("12"),
                        ' giving "AB12".
                        aantalTe = InStr(Emp(93), " ")
                        If aantalTe > 0 Then
                            Emp(93) = Strings.Left(Emp(93), aantalTe - 1) & Strings.Right(Emp(93), Len(Emp(93)) - aantalTe)
                        End If

                        Emp(57) = "0" 'Post is verwijderd.

                        Fase = 120
                        ' Income codes 35 and 54 are replaced by 15. The employee numbers are
                        ' joined with ", " in ontslagWachtWoord, so the message after the loop
                        ' names them all at once.
                        If Emp(70) = "35" OrElse Emp(70) = "54" Then 'Als een vervallen inkomens code gevonden wordt uit de lijst
                            If ontslagWachtWoord <> "" Then ontslagWachtWoord &= ", "
                            ontslagWachtWoord &= EmpNr
                            lst_Log.Items.Add($"Werknemer: {EmpNr} vervallen inkomenscode {Emp(70)} vervangen door standaard code 15.")
                            Emp(70) = "15"
                        End If

                        ' Shifts the stored value down on the new scale: 0 stays 0, 1 and 2 become
                        ' 1, 3 to 12 each drop by one, 13 becomes 11, and 14 and 15 become 12.
                        ' Example: "7" becomes "6". Any other value, including an empty one,
                        ' becomes "".
                        Select Case Emp(42)
                            Case "0"
                                Emp(42) = "0"
                            Case "1"
                                Emp(42) = "1"
                            Case "2"
                                Emp(42) = "1"
                            Case "3"
                                Emp(42) = "2"
                            Case "4"
                                Emp(42) = "3"
                            Case "5"
                                Emp(42) = "4"
                            Case "6"
                                Emp(42) = "5"
                            Case "7"
                                Emp(42) = "6"
                            Case "8"
                                Emp(42) = "7"
                            Case "9"
                                Emp(42) = "8"
                            Case "10"
                                Emp(42) = "9"
                            Case "11"
                                Emp(42) = "10"
                            Case "12"
                                Emp(42) = "11"
                            Case "13"
                                Emp(42) = "11"
                            Case "14"
                                Emp(42) = "12"
                            Case "15"
                                Emp(42) = "12"
                            Case Else
                                Emp(42) = ""
                        End Select

                        Fase = 135
                        Erbnaam = "emp45 " & Emp(45)
                        If Not CaoCodeExists(Emp, 45) Then
                            ' The log shows only the text before the first space of the old value.
                            ' Nothing is logged as an empty code.
                            Dim caoText As String = If(Emp(45) Is Nothing, "", Emp(45).Split(" "c)(0))
                            Dim caoError As String = $"Werknemer Cao Code {caoText} bestaat niet meer. Aangepast naar 9999 (onbekend)."
                            Emp(45) = "9999 - GEEN REGULIERE CAO VAN TOEPASSING"
                            lst_Log.Items.Add(caoError)
                        End If

                        'voor de import het um cumulatief begin jaar terugstorten
                        Fase = 140
                        Erbnaam = "getcumulatieven"
                        ' GetCumulatieven loads ReserveringenCum and the two subsidy counters from
                        ' Emp. It must run before the next call, which adds the slip amounts to
                        ' those same values.
                        Call GetCumulatieven()

                        Fase = 145
                        Erbnaam = "GetJaarloonVakantieGeldSnipperdagen"
                        Call GetJaarloonVakantieGeldSnipperdagen(administratie, werkNemer)

                        Erbnaam = "emp165 " & Emp(165)
                        ' The subsidy counters raised while walking the slips are written back
                        ' into Emp.
                        Emp(165) = SubsidieLwMx.ToString
                        Erbnaam = "emp166 " & Emp(166)
                        Emp(166) = SubsidieOnMx.ToString

                        Fase = 150
                        Erbnaam = "Settariefgroep"
                        Call SetTariefGroep()

                        Fase = 165
                        ' The bank fields are repaired inside BankRegelcontrole itself. Here the
                        ' repair is only logged.
                        If BankRegelcontrole() = False Then
                            lst_Log.Items.Add("Werknemer " & EmpNr & " Bankrecord klopt niet. Aangepast en nu leeg.")
                        End If

                        Emp(83) = "  /  /"
                        Emp(84) = "000000000000000000"

                        Fase = 170
                        ' Emp is complete at this point. SchrijfWerkNemerForImport writes the
                        ' employee for this administration.
                        Call SchrijfWerkNemerForImport(administratie, werkNemer)
                    End If
                End If
            Next

            If ontslagWachtWoord <> "" Then
                Fase = 180
                ' A comma in the collected text means more than one employee, which chooses the
                ' plural message. Example: "12, 15" uses the plural message, "12" the single one.
                Dim multiWW As Boolean = ontslagWachtWoord.Contains(",")
                Dim singleMsg = $"Werknemer {ontslagWachtWoord} heeft een inkomenscode die is komen te vervallen. Voor die werknemer is de code op 15 gezet. Controleer: Werknemer > tab Fiscaal > tab Fiscale vragen."
                Dim multiMsg = $"Werknemers {ontslagWachtWoord} hebben een inkomenscode die is komen te vervallen. Voor die werknemers is de code op 15 gezet. Controleer: Werknemer > tab Fiscaal > tab Fiscale vragen."

                MessageBox.Show(If(multiWW, multiMsg, singleMsg), "Logisal Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Fase = 999
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - WerkNemerImportActions"
            ' After reporting, the End statement that follows stops the whole application instead
            ' of returning to ImportActions.
            Call ErPres()
            End
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the employee may be imported and False when a reason to skip was found.
    ''' checksOk is True when such a reason exists. A missing birth date always skips the employee.
    ''' Leaving service skips them only when importOntslag is set. Both results are also stored on
    ''' the werkNemer object.
    ''' </summary>
    Private Function WerkNemerChecks(werkNemer As objWerknemer) As Boolean
        Dim checksOk As Boolean = False

        Try
            Fase = 719
            Erbnaam = ""

            ' geboortedatum medewerker niet ingevuld (niet aanwezig)
            Fase = 9
            werkNemer.geenGeboorteDatum = Not CheckGeboorteDatum()
            If werkNemer.geenGeboorteDatum = True Then
                lst_Log.Items.Add("Er is geen geboortedatum gevuld. gegevens worden niet geïmporteerd.")
                checksOk = True
            End If

            ' Medenwerker is in dienst
            If importSettings.importOntslag = True Then
                werkNemer.ontslagen = CheckIfWerknemerUitDienst()
                If werkNemer.ontslagen = True Then
                    lst_Log.Items.Add("Werknemer is uit dienst. gegevens worden niet geïmporteerd.")
                    checksOk = True
                End If
            End If

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - WerkNemerChecks"
            Call ErPres()
            ' On an exception the function returns False, so the employee is not written.
            WerkNemerChecks = False
            Exit Function
        End Try
        If checksOk = True Then
            WerkNemerChecks = False
        Else
            WerkNemerChecks = True
        End If
    End Function

    ''' <summary>
    ''' Loads ReserveringenCum(1 to 9) from Emp(111 to 119) and the subsidy counters from Emp(165)
    ''' and Emp(166). Each reservation field keeps its amount in cents in its last seven characters,
    ''' with a trailing "-" marking a negative amount.
    ''' </summary>
    Private Sub GetCumulatieven()
        Try
            Fase = 773
            Erbnaam = ""

            Fase = 50
            'reserveringen Cumulatief begin van het jaar terugsturen
            Erbnaam = "cum begin jaar"
            For t As Integer = 1 To 9
                ' Fields shorter than 24 characters are skipped. ReserveringenCum is shared and
                ' not cleared here, so such a slot keeps the value it held before.
                If Emp(110 + t).Length >= 24 Then
                    If Emp(110 + t).Substring(Emp(110 + t).Length - 1) = "-" Then
                        ' Val stops at the "-". Example: a tail of "012345-" gives 12345, divided
                        ' by 100 and negated to -123.45. A positive tail "0012345" gives 123.45.
                        ReserveringenCum(t) = Val(Emp(110 + t).Substring(Emp(110 + t).Length - 7)) / 100 * -1
                    Else
                        ReserveringenCum(t) = Val(Emp(110 + t).Substring(Emp(110 + t).Length - 7)) / 100
                        If t = 1 Then Getal = Val(Emp(111))
                    End If
                End If
            Next

            Fase = 52
            SubsidieLwMx = ConvertToInt32(Emp(165))
            SubsidieOnMx = ConvertToInt32(Emp(166))
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - GetCumulatieven"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates year wages and reservation balances from the employee's payslips when wages or
    ''' holiday pay are imported. It loads the slip file, then reads bookings one by one into SL
    ''' until the marker "LEEG". Each booking adds to the wage totals, the subsidy counters and
    ''' ReserveringenCum. The results are written back into Emp, and cumulative fields are zeroed on
    ''' request.
    ''' </summary>
    Private Sub GetJaarloonVakantieGeldSnipperdagen(administratie As objAdministratie, werkNemer As objWerknemer)
        Dim toejaarloon As Double = 0
        Dim toegerekendeloon As Double = 0
        Dim resnummer As Integer = 0
        Dim cumAmount As String = ""
        Dim cumAmountLong As Long = 0
        Dim teller As Integer = 0

        Try
            Fase = 719
            Erbnaam = "getjl"

            Fase = 114
            If importSettings.importJaarloon = True Or importSettings.importVakantieGeld = True Then
                'te gebruiken voor omrekenen cumulatieve reserveringen
                toejaarloon = Val(Emp(125)) + Val(Emp(175))
                wkrWit += toejaarloon

                Fase = 1141
                Erbnaam = "1141"
                Call LeesSlipFileForImport(administratie, werkNemer)

                Fase = 1145
                'loonstaten controleren
                teller = 0
                BoeknEind = False
                ' LeesBoeking fills SL for booking number teller. A booking whose SL(1,1) is
                ' "LEEG" ends the loop, so the slip numbers must be consecutive from 1.
                Do While BoeknEind = False
                    teller = teller + 1
                    Fase = 1147
                    Erbnaam = "1147"
                    Call LeesBoeking(teller)
                    If SL(1, 1) = "LEEG" Then
                        BoeknEind = True
                    Else

                        Erbnaam = "leesboeking"
                        Fase = 1148
                        Call LeesBoeking(teller)
                        Fase = 1149
                        ' Each booking's SL(8,5) plus SL(6,5) counts towards the year wage. It
                        ' also goes to wkrGroen when the fourth character of SL(2,1) is "2", and
                        ' to wkrWit otherwise, including when SL(2,1) is shorter than four
                        ' characters.
                        toejaarloon = toejaarloon + Val(SL(8, 5)) + Val(SL(6, 5))
                        Erbnaam = SL(2, 1)
                        If SL(2, 1).Length >= 4 Then
                            If SL(2, 1).Substring(3, 1) = "2" Then
                                wkrGroen = wkrGroen + Val(SL(8, 5)) + Val(SL(6, 5))
                            Else
                                wkrWit = wkrWit + Val(SL(8, 5)) + Val(SL(6, 5))
                            End If
                        Else
                            wkrWit = wkrWit + Val(SL(8, 5)) + Val(SL(6, 5))
                        End If
                        If SL(14, 3) = "Waokorting 55+" Then
                            wAOkorting55 = True
                        End If

                        Fase = 21
                        ' The counters rise by one for each booking with a positive amount in row
                        ' 11 or row 12. They were loaded in GetCumulatieven and are written back
                        ' to Emp(165) and Emp(166) afterwards.
                        If Val(SL(11, 5)) > 0 Then SubsidieLwMx += 1
                        If Val(SL(12, 5)) > 0 Then SubsidieOnMx += 1

                        ' ==================================================================
                        '            Cumulatieven Loon / Pensioen / Verzekeringen
                        Fase = 22
                        toegerekendeloon = toegerekendeloon + Val(SL(14, 5))

                        ' ==================================================================
                        '                  CUMULATIEVE RESERVERINGEN VERWERKEN
                        ' ==================================================================
                        Fase = 41
                        ' For each active reservation (column 1 "J") outside groups 16 to 19,
                        ' every slip line from 20 onward whose code equals column 15 gets its
                        ' column 5 tagged. The tag is the first ten characters of column 5 plus
                        ' "95" and the reservation number. Example: reservation 3 gives a tag
                        ' ending "953". Lines already ending in "95" plus a digit are left alone,
                        ' and the tag is read back further down.
                        For resnummer = 1 To 9
                            If ResStam(resnummer, 1) = "J" Then
                                ' groep recupatie, vakantie en doorbetaling verlof niet bewerken.
                                If Val(ResStam(resnummer, 9)) < 16 Or Val(ResStam(resnummer, 9)) > 19 Then
                                    Dim argj As Double
                                    argj = Val(ResStam(resnummer, 15))
                                    Dim l As Integer
                                    For l = 20 To SlLaatste
                                        Dim cumLeen As String
                                        If SL(l, 5).Length >= 3 Then
                                            cumLeen = Strings.Right(SL(l, 5), 3)
                                            cumLeen = cumLeen.Substring(0, 3)
                                            If Val(SL(l, 1)) = argj And cumLeen.Substring(0, 2) <> "95" Then
                                                SL(l, 5) = SL(l, 5).Substring(0, 10) & "95" & resnummer.ToString
                                                Oude = SL(l, 1)
                                                Fase = 42
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next resnummer

                        Fase = 52
                        ' The flags are recreated for every booking. They are indexed by the slip
                        ' number in SL(1,2) and the reservation number, so a reset reservation
                        ' stops further additions from the same slip.
                        Dim tijdreserveringOngezet(99, 9) As Boolean
                        For t As Integer = 1 To 99
                            For u As Integer = 1 To 9
                                tijdreserveringOngezet(t, u) = False
                            Next
                        Next

                        Fase = 62
                        ' ==================================================================
                        '           CUMULATIEVE VAKANTIE RESERVERINGEN TERUGSETTEN
                        ' ==================================================================
                        Erbnaam = "importvakgeld"
                        If importSettings.importVakantieGeld = True Then
                            Fase = 221
                            For t As Integer = 20 To SlLaatste
                                Erbnaam = SL(t, 1) & "-" & SL(t, 2) & "-" & SL(t, 3) & "-" & SL(t, 4) & "-" & SL(t, 5)
                                Fase = 222
                                If Val(SL(t, 1)) >= 950 And Val(SL(t, 1)) <= 959 Then
                                    Fase = 223
                                    resnummer = ConvertToInt32(SL(t, 1)) - 950
                                    If tijdreserveringOngezet(ConvertToInt32(SL(1, 2)), resnummer) = False Then
                                        Fase = 224
                                        resnummer = ConvertToInt32(SL(t, 1)) - 950
                                        If Val(ResStam(resnummer, 9)) >= 16 And Val(ResStam(resnummer, 9)) <= 19 Then
                                            ' Wanneer dit resnummer een vakantie-reservering is de overige inkomsten opbouwen
                                            ReserveringenCum(resnummer) = ReserveringenCum(resnummer) + Val(SL(t, 2)) + Val(SL(t, 3)) - Val(SL(t, 4))
                                        Else
                                            ' Andere reserveringen worden continue opgebouwd
                                            ReserveringenCum(resnummer) = ReserveringenCum(resnummer) + Val(SL(t, 3))
                                        End If
                                    End If
                                ElseIf Val(SL(t, 1)) >= 100 And Val(SL(t, 1)) < 200 Then
                                    Fase = 226
                                    If Val(SL(t, 1)) >= 197 Then Fase = 226
                                    ' het vakantie bedrag terugzetten
                                    If SL(t, 5).Length >= 3 Then
                                        Fase = 2261
                                        Oude = SL(t, 5).Substring(SL(t, 5).Length - 3)
                                        ' A wage line from 100 to 199 whose column 5 ends in a
                                        ' "95" tag (not followed by "%") moves the balance of that
                                        ' reservation by its column 3. Reservations named as a
                                        ' loan (LENING) grow by it and all others shrink. When
                                        ' column 6 of the reservation is "V", the balance is set
                                        ' to 0 and further 950 to 959 lines from the same slip are
                                        ' skipped.
                                        If Oude.Substring(0, 2) = "95" And Oude.Substring(2) <> "%" _
                                        And Val(SL(t, 5).Substring(SL(t, 5).Length - 3)) >= 950 And Val(SL(t, 5).Substring(SL(t, 5).Length - 3)) < 960 Then
                                            Fase = 227
                                            resnummer = ConvertToInt32(SL(t, 5).Substring(SL(t, 5).Length - 3)) - 950
                                            If Val(ResStam(resnummer, 9)) < 16 Then
                                                Fase = 228
                                                If resnummer >= 0 Then
                                                    If InStr(ResStam(resnummer, 2).ToUpper, "LENING") > 0 Then
                                                        ReserveringenCum(resnummer) += Val(SL(t, 3))
                                                    Else
                                                        ReserveringenCum(resnummer) -= Val(SL(t, 3))
                                                    End If
                                                End If
                                                If ResStam(resnummer, 6) = "V" Then
                                                    ReserveringenCum(resnummer) = 0
                                                    tijdreserveringOngezet(ConvertToInt32(SL(1, 2)), resnummer) = True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        Else
                            ' de overige reserveringen terugsetten op "0"
                            For t As Integer = 111 To 119
                                ' Without holiday-pay import, the seven amount characters of
                                ' Emp(111 to 119) are zeroed for each booking. The first 17
                                ' characters are kept.
                                Emp(t) = Emp(t).Substring(0, 17) & "0000000"
                            Next
                        End If
                    End If
                Loop

                'toejaarloon terugzetten
                Fase = 46
                ' The value is rounded to cents, and a comma decimal separator from the current
                ' culture is replaced by a dot. Example: 12345.678 becomes 12345.68, and
                ' "12345,68" is stored as "12345.68".
                toejaarloon = Round(toejaarloon, 2)
                Emp(108) = toejaarloon.ToString.Replace(",", ".")
                Fase = 261
                ' The second condition compares Emp(108) with the same expression just assigned to
                ' it. Adding the summed SL(14,5) amounts to Emp(161) therefore depends on
                ' importJaarloon.
                If importSettings.importJaarloon = True And Emp(108) = toejaarloon.ToString.Replace(",", ".") Then
                    'toegerekend loon
                    Emp(161) = (ConvertToInt32(Emp(161)) + toegerekendeloon).ToString
                End If

                'verlofreserveringen terugrekenen
                Fase = 262
                Dim negatief As Boolean = False
                If importSettings.importVakantieGeld = True Then
                    Fase = 264
                    For t As Integer = 111 To 119
                        If ReserveringenCum(t - 110) = 0 Then
                            cumAmount = "0000000"
                        Else
                            ' The balance is written back in the layout GetCumulatieven reads:
                            ' seven digits in cents, or six digits and a trailing "-" when
                            ' negative. Example: -123.45 gives 12345, padded to "0012345", then
                            ' stored as "012345-". Example: 98.7 gives "0009870". More than seven
                            ' digits keeps the first seven. The first 17 characters of the field
                            ' are preserved.
                            cumAmountLong = CLng(Round(ReserveringenCum(t - 110) * 100, 0))
                            If cumAmountLong < 0 Then negatief = True Else negatief = False
                            cumAmountLong = Abs(cumAmountLong)
                            cumAmount = cumAmountLong.ToString
                            Do While Len(cumAmount) < 7
                                cumAmount = "0" & cumAmount
                            Loop
                            If cumAmount.Length > 7 Then
                                cumAmount = cumAmount.Substring(0, 7)
                            End If
                            If negatief = True Then cumAmount = Strings.Right(cumAmount, 6) & "-"
                        End If
                        Emp(t) = Emp(t).Substring(0, 17) & cumAmount
                    Next t
                    Oude = Emp(111)
                End If
                Fase = 28

                ' The cumulative wage, pension, leave and time-reservation fields are reset to
                ' "0". This comes after toejaarloon has already been taken from Emp(125) and
                ' Emp(175).
                If importSettings.importCumulatieven = True Then
                    'Cumulatieve loon, voorschot spaarloon en pensioen gegevens terugzetten naar nul
                    Emp(102) = "0"
                    Emp(103) = "0"
                    Emp(107) = "0"
                    Emp(109) = "0"
                    Emp(110) = "0"

                    For t As Integer = 120 To 160
                        Emp(t) = "0"
                    Next

                    ' Cumulatieve Rec verlof en tijd reserveringen terugsetten naar nul
                    For t As Integer = 171 To 210
                        Emp(t) = "0"
                    Next
                End If
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - GetJaarloonVakantieGeldSnipperdagen"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the six bank fields Emp 12, 16, 21, 27, 29 and 50. Each must be exactly 122
    ''' characters. Any field of another length is replaced by a fixed blank layout, and the result
    ''' turns False. Other indices between 12 and 50 are not touched.
    ''' </summary>
    Private Function BankRegelcontrole() As Boolean
        Dim danOk As Boolean = True
        Try
            Fase = 716
            Erbnaam = ""

            For fl = 12 To 50
                If fl = 12 Or fl = 16 Or fl = 21 Or fl = 27 Or fl = 29 Or fl = 50 Then
                    If Len(Emp(fl)) <> 122 Then
                        Emp(fl) = "                                                                            0                                          000"
                        danOk = False
                    End If
                End If
            Next
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - Bankregelcontrole"
            Call ErPres()
        End Try
        BankRegelcontrole = danOk
    End Function

    ''' <summary>
    ''' Condenses the employment dates. The in-service date is taken from the first valid pair,
    ''' checked in order: Emp(65) with Emp(64), then Emp(63) with Emp(62), otherwise Emp(60). It is
    ''' stored in Emp(60), and the other date fields are reset to empty text or the "__/__"
    ''' placeholder. Emp(61) becomes "01/01", or the day and month of Emp(14) when that date falls
    ''' after the first of January of ditJaar.
    ''' </summary>
    Private Sub SetTariefGroep()
        Dim inDienstDtm As String

        Try
            Fase = 721
            Erbnaam = ""

            Fase = 29

            ' IsDate uses the current culture. The day and month field is combined with the import
            ' year before being tested, so "__/__" never passes as a date.
            If IsDate(Emp(65) & "/" & importSettings.importJaar) = True Then
                inDienstDtm = Emp(64)
            ElseIf IsDate(Emp(63) & "/" & importSettings.importJaar) = True Then
                inDienstDtm = Emp(62)
            Else
                inDienstDtm = Emp(60)
            End If

            If Val(Emp(59)) = 0 Then Emp(59) = "0" 'taakverdeling

            Emp(60) = inDienstDtm
            Emp(61) = "01/01"

            Emp(62) = ""
            Emp(63) = "__/__"
            Emp(64) = ""
            Emp(65) = "__/__"
            If IsDate(Emp(14)) Then
                If CDate(Emp(14)) > CDate("01/01/" & ditJaar.ToString) Then
                    Emp(61) = Emp(14).Substring(0, 5)
                End If
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - SetTariefGroep"
            Call ErPres()
        End Try
    End Sub

#End Region

#Region " Importeer Werkkostenregeling Aangifte Apparaat Plaatsen "

    ''' <summary>
    ''' Logs the step and hands the whole work-cost scheme import for this administration to
    ''' LeesSchrijfWerkkostenRegelingForImport. It is called only for new or renumbered
    ''' administrations.
    ''' </summary>
    Private Sub WkrImportActions(administratie As objAdministratie)
        Try
            Fase = 775
            Erbnaam = ""

            Fase = 876
            lst_Log.Items.Add("Werkkostenregeling doen")
            Call LeesSchrijfWerkkostenRegelingForImport(administratie)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - WkrImportActions"
            Call ErPres()
        End Try
    End Sub

#End Region

#Region " Master Bestanden importeren "

    ''' <summary>
    ''' Copies the shared mail files from the source folder to Pad. With master-file import switched
    ''' on, it then copies the KOP files. Otherwise it makes sure conversieID starts with a year and
    ''' copies LICGEG.KOP once, recording that with the letter G.
    ''' </summary>
    Private Sub ImportMasterGegevens()
        Try
            Fase = 781
            Erbnaam = ""
            Dim leeg As Boolean

            ' IMPORT MASTER DATEN bestanden
            ' ===========================================
            Fase = 1

            'MailAfzs
            If File.Exists(importSettings.bron & "MAILAFZS.KOP") Then
                leeg = False
                ' MAILAFZS.KOP is copied, with overwrite, only when the target file is missing or
                ' has zero length. A non-empty target is left as it is.
                If File.Exists(Pad & "MAILAFZS.KOP") Then
                    Dim f As New FileInfo(Pad & "MAILAFZS.KOP")
                    Dim t As Long = f.Length
                    If f.Length = 0 Then leeg = True Else leeg = False
                Else
                    leeg = True
                End If

                If leeg = True Then
                    lst_Log.Items.Add("" & "Kopieren MAILAFZS.KOP")
                    Try
                        File.Copy(importSettings.bron & "MAILAFZS.KOP", Pad & "MAILAFZS.KOP", True)
                    Catch ex As Exception
                        Err.Clear()
                    End Try
                End If
            End If

            Fase = 400
            'Mailtekst0
            If File.Exists(importSettings.bron & "MAILTEKST0.KOP") Then
                Try
                    ' Overwrite is False, so an existing target file is kept. File.Copy then
                    ' throws an IOException, which is cleared and ignored. The same rule applies
                    ' to MAILTEKST0 to MAILTEKST5.
                    File.Copy(importSettings.bron & "MAILTEKST0.KOP", Pad & "MAILTEKST0.KOP", False)
                Catch ex As Exception
                    Err.Clear()
                End Try
            End If

            Fase = 401
            'Mailtekst1
            If File.Exists(importSettings.bron & "MAILTEKST1.KOP") Then
                Try
                    File.Copy(importSettings.bron & "MAILTEKST1.KOP", Pad & "MAILTEKST1.KOP", False)
                Catch ex As Exception
                    Err.Clear()
                End Try
            End If

            Fase = 402
            'Mailtekst2
            If File.Exists(importSettings.bron & "MAILTEKST2.KOP") Then
                Try
                    File.Copy(importSettings.bron & "MAILTEKST2.KOP", Pad & "MAILTEKST2.KOP", False)
                Catch ex As Exception
                    Err.Clear()
                End Try
            End If

            Fase = 403
            'Mailtekst3
            If File.Exists(importSettings.bron & "MAILTEKST3.KOP") Then
                Try
                    File.Copy(importSettings.bron & "MAILTEKST3.KOP", Pad & "MAILTEKST3.KOP", False)
                Catch ex As Exception
                    Err.Clear()
                End Try
            End If

            Fase = 404
            'Mailtekst4
            If File.Exists(importSettings.bron & "MAILTEKST4.KOP") Then
                Try
                    File.Copy(importSettings.bron & "MAILTEKST4.KOP", Pad & "MAILTEKST4.KOP", False)
                Catch ex As Exception
                    Err.Clear()
                End Try
            End If

            Fase = 405
            'Mailtekst5
            If File.Exists(importSettings.bron & "MAILTEKST5.KOP") Then
                Try
                    File.Copy(importSettings.bron & "MAILTEKST5.KOP", Pad & "MAILTEKST5.KOP", False)
                Catch ex As Exception
                    Err.Clear()
                End Try
            End If

            Fase = 3
            If importSettings.importMasterBestanden = True Then
                Fase = 32
                Call ImportKopFiles()
                Fase = 51
            Else
                Fase = 711
                ' A missing conversieID, or one shorter than four characters, is replaced by the
                ' year. Example: "20" becomes ditJaar as text.
                If instellingen.conversieID = Nothing Then
                    instellingen.conversieID = ditJaar.ToString
                ElseIf instellingen.conversieID.Length < 4 Then
                    instellingen.conversieID = ditJaar.ToString
                End If

                Fase = 71
                '****Overige bestanden KOPFILES Licentiegegevens
                If InStr(instellingen.conversieID, "G") < 1 Then
                    Try
                        File.Copy(importSettings.bron & "LICGEG.KOP", Pad & "LICGEG.KOP", True)
                        instellingen.conversieID &= "G"
                        lst_Log.Items.Add("LICGEG.KOP gekopieerd")
                    Catch ex As Exception
                        lst_Log.Items.Add("Bestand LICGEG.KOP niet gevonden.")
                    End Try
                End If
            End If
            Fase = 99
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - ImportMasterGegevens"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a list of nine fixed file names plus every file in the source folder whose name
    ''' matches "user*". It then copies them all to Pad, overwriting existing files.
    ''' </summary>
    Private Sub ImportKopFiles()
        Dim background As Integer
        ' doel holds indices 0 to 30 and the fixed names use 1 to 9, which leaves room for 21 user
        ' files.
        Dim doel(30) As String

        Try
            Fase = 44
            doel(1) = "MASGRT.FIX"
            doel(2) = "MASGRT2.FIX"
            doel(3) = "LICGEG.KOP"
            doel(4) = "MASLK.FIX"
            'hulpplaats.
            doel(5) = "SCRIPT1.KOP"
            doel(6) = "SCRIPT2.KOP"
            doel(7) = "SCRIPT3.KOP"
            doel(8) = "SCRIPT4.KOP"
            doel(9) = "SCRIPT5.KOP"
            background = 9

            Fase = 46
            Dim directoryInfo As DirectoryInfo = New DirectoryInfo(importSettings.bron)
            Dim fileInfos() As FileInfo = GeneralFunctions.GetFiles(directoryInfo, "user*")

            Fase = 48
            For Each fi As FileInfo In fileInfos
                background += 1
                doel(background) = fi.Name
            Next

            Fase = 81
            ' The first failing copy, such as a missing SCRIPT3.KOP, jumps to the catch. Every
            ' later entry in the list is then not copied.
            For i As Integer = 1 To background
                lst_Log.Items.Add("Kopiëren " & importSettings.bron & doel(i) & " naar " & Pad)
                File.Copy(importSettings.bron & doel(i), Pad & doel(i), True)
            Next

        Catch ex As Exception
            ' This catch does not call ErPres. It only logs the value Fase had when the failure
            ' happened.
            lst_Log.Items.Add("Fout tijdens overzetten KOP files fase " & Fase.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Imports the layout file. It copies layout.kop from the source, reads the source again into
    ''' an array of up to 6000 lines with quotes removed, and copies each logo file named in the
    ''' layout. It then rewrites LAYOUT.KOP in Pad with exactly 6000 quoted lines.
    ''' </summary>
    Private Sub importLayOutGegevens()
        Dim Regel As String = ""
        Dim Teller As Integer = 0

        Try
            Fase = 782
            Erbnaam = ""

            Erbnaam = importSettings.bron & "layout.kop"
            Fase = 100
            ' When ditJaar is 2015 this plain copy is skipped. The file is still written below
            ' from the lines read.
            If ditJaar <> 2015 Then
                File.Copy(Erbnaam, Pad & "layout.kop", True)
            End If

            ' importeer LAYOUT bestand en neerzetten op LAYOUT.Kop
            ' ==================================================
            Fase = 655
            Teller = 0
            ' Array holds indices 0 to 6000 and lines are stored from index 1, so the layout may
            ' have at most 6000 lines.
            Dim Array(6000) As String
            Dim aantal As Integer = 0

            Erbnaam = importSettings.bron & "layout.kop"

            Fase = 657
            Using lezen As StreamReader = New StreamReader(Erbnaam)
                Do While Not lezen.EndOfStream
                    Teller += 1
                    aantal += 1
                    Array(Teller) = lezen.ReadLine.Replace("""", "")

                    'Import logo's, files met lengte >4
                    Regel = Array(Teller)
                    If aantal = 193 AndAlso Regel.Length > 4 Then
                        If File.Exists(importSettings.bron & Regel) Then
                            File.Copy(importSettings.bron & Regel, Pad & Regel, True)
                            lst_Log.Items.Add("Kopieren logo " & Regel)
                        End If
                    End If
                    If aantal = 200 Then aantal = 0
                Loop
                lezen.Close()
            End Using

            Fase = 741
            Erbnaam = Pad & "LAYOUT.KOP"
            ' Windows file names ignore case, so this overwrites the layout.kop copied above. All
            ' 6000 slots are written, and slots beyond the lines read become "" lines.
            Using schrijven As StreamWriter = New StreamWriter(Erbnaam)
                Fase = 743
                For Teller = 1 To 6000
                    schrijven.WriteLine("""" & Array(Teller) & """")
                Next
                Fase = 747
                schrijven.Flush()
                schrijven.Close()
            End Using
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - importLayOutGegevens"
            Call ErPres()
        End Try
    End Sub

#End Region

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Try
            Fase = 785
            Erbnaam = ""
            ' Opens the online help page for localHelp through the Windows Forms help system.
            Help.ShowHelp(Me, "https://support.example/kennisbank/" + localHelp)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - cmd_Help_Click"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Converts employer data from an earlier year. It rebuilds the day-division entry 21 from its
    ''' first character and sets the period count and season entries. It pads entry 43, checks the
    ''' CAO code, and moves the hidden end-date values of each fund block into their date fields
    ''' before resetting them. Optionally it relinks the funds with KoppelLvpAlles.
    ''' </summary>
    Private Sub WgConversies()
        Try
            Fase = 788
            Erbnaam = ""

            'Geïmporteerde format van dagenverdeling omzetten in het nieuwe datumformaat
            Fase = 8
            ' The first character of entry 21 selects the layout. A value of 3 or 2 gets a fixed
            ' text. A value of 1 gets "1" plus DagenFix(10 to 35). Any other value gets "0" plus
            ' DagenFix(40 to 63) and a fixed tail.
            If importGegevens(21).Substring(0, 1) = "3" Then
                importGegevens(21) = "301/0131/1200/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/00"
            ElseIf importGegevens(21).Substring(0, 1) = "2" Then
                importGegevens(21) = "201/0130/0601/0731/1200/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/0000/00"
            ElseIf importGegevens(21).Substring(0, 1) = "1" Then
                importGegevens(21) = "1"
                For teller = 10 To 35 'dagen 10 t/m 35
                    importGegevens(21) &= DagenFix(teller)
                Next
            Else
                importGegevens(21) = "0"
                For teller = 40 To 63 'dagen 40 t/m 63
                    importGegevens(21) &= DagenFix(teller)
                Next
                importGegevens(21) &= "00/0000/00"
            End If

            Fase = 9
            importGegevens(27) = "01" 'aantal perioden

            Fase = 879
            ' When the rebuilt entry is longer than 100 characters, its characters at zero-based
            ' index 6 to 10 plus "/" and the current year become entry 28.
            If Len(importGegevens(21)) > 100 Then
                Dim seizGegeven As String = importGegevens(21).Substring(6, 5)
                importGegevens(28) = seizGegeven & "/" & importSettings.huidigJaar
            End If

            Fase = 12
            ' Entry 43 is padded at the end with "0" until it has at least 20 characters.
            Do While Len(importGegevens(43)) < 20
                importGegevens(43) &= "0"
            Loop


            'Cao-code aanwezig of niet
            Fase = 72
            If Not CaoCodeExists(importGegevens, 25) Then
                Dim caoText As String = If(importGegevens(25) Is Nothing, "", importGegevens(25).Split(" "c)(0))
                Dim caoError As String = $"Werkgever Cao Code {caoText} bestaat niet meer. Aangepast naar 9999 (onbekend)."
                importGegevens(25) = "9999 - GEEN REGULIERE CAO VAN TOEPASSING"
                lst_Log.Items.Add(caoError)
            End If


            Fase = 620
            ' Wgrecord nog omzetten
            Dim Loopvar As Integer
            Loopvar = 50
            ' Loopvar runs 50, 80 and so on up to 920, which is 30 blocks. Loopvar equals t*30+20
            ' for slot t in KoppelLvpAlles, so entries +26 and +27 here are that routine's +46 and
            ' +47, and entries +5 and +6 are its +25 and +26.
            Do While Loopvar <= 920
                Erbnaam = importGegevens(Loopvar + 26) 'fonds
                Fase = Loopvar
                ' In a value laid out like the reset text, index 8 starts the seven characters
                ' after "WG" and index 18 the seven after "EM". Example: "…=WG01.2500=EM00.7500…"
                ' gives 01.2500 for +5 and 00.7500 for +6. Entry +27 is checked after +26, so it
                ' wins when both are filled. Values starting "00/00" are ignored.
                If importGegevens(Loopvar + 26).Length >= 15 AndAlso importGegevens(Loopvar + 26).Substring(0, 5) <> "00/00" Then
                    importGegevens(Loopvar + 5) = importGegevens(Loopvar + 26).Substring(8, 7)
                End If


                Erbnaam = importGegevens(Loopvar + 27) 'fonds
                Fase = Loopvar

                If importGegevens(Loopvar + 27).Length >= 15 AndAlso importGegevens(Loopvar + 27).Substring(0, 5) <> "00/00" Then
                    importGegevens(Loopvar + 5) = importGegevens(Loopvar + 27).Substring(8, 7)
                End If

                Erbnaam = importGegevens(Loopvar + 26) 'einddatum
                Fase = Loopvar
                If importGegevens(Loopvar + 26).Length >= 25 AndAlso importGegevens(Loopvar + 26).Substring(0, 5) <> "00/00" Then
                    importGegevens(Loopvar + 6) = importGegevens(Loopvar + 26).Substring(18, 7)
                End If

                Erbnaam = importGegevens(Loopvar + 27) 'einddatum
                Fase = Loopvar

                If importGegevens(Loopvar + 27).Length >= 25 AndAlso importGegevens(Loopvar + 27).Substring(0, 5) <> "00/00" Then
                    importGegevens(Loopvar + 6) = importGegevens(Loopvar + 27).Substring(18, 7)
                End If

                Fase = 623
                'VERBORGENEINDDTM
                importGegevens(Loopvar + 26) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"

                importGegevens(Loopvar + 27) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                'Volgend fonds
                Loopvar += 30
            Loop

            'Inhoudingen aanpassen
            Fase = 680

            If importSettings.importVpDoen Then
                ' KoppelLvpAlles relies on the entries converted above, so it has to run last.
                KoppelLvpAlles()
                lst_Log.Items.Add("Inhoudingen aangepast aan %% fondsen nieuwe jaar.")
            End If

            Fase = 699
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - Conversies"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies one administration file to the target folder, renamed as the administration number
    ''' followed by filePart. When the source folder listing has a file with that name, the listed
    ''' path is used instead of the built one. A missing source file is skipped without any message.
    ''' </summary>
    Private Sub SchrijfBestandForImport(administratie As objAdministratie, importBestand As String, filePart As String)
        Try
            Fase = 789
            Erbnaam = ""
            importBestand = If(GetFiles(administratie.directory, Path.GetFileName(importBestand.Replace("\", "/"))).FirstOrDefault, importBestand)
            If File.Exists(importBestand) Then
                If administratie.nieuw = True Then
                    ' New administrations and administrations without a new number keep their own
                    ' number, while renumbered ones use nieuwNummer for both folder and prefix.
                    Erbnaam = Pad & administratie.nummer & "\" & administratie.nummer & filePart
                ElseIf administratie.nieuwNummer = Nothing Then
                    Erbnaam = Pad & administratie.nummer & "\" & administratie.nummer & filePart
                Else
                    Erbnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & filePart
                End If
                FileCopy(importBestand, Erbnaam)
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - SchrijfBestandForImport"
            Call ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Copies every *.xlh file from the source administration folder into the target folder,
    ''' overwriting files of the same name. The target folder is chosen by the same rule as
    ''' SchrijfBestandForImport.
    ''' </summary>
    Private Sub SchrijfXlhFiles(administratie As objAdministratie)
        Try
            Fase = 790
            Erbnaam = ""
            Dim doelDir As String
            If (administratie.nieuw = True) Then
                doelDir = Pad & administratie.nummer
            ElseIf (administratie.nieuwNummer <> Nothing) Then
                doelDir = Pad & administratie.nieuwNummer
            Else
                doelDir = Pad & administratie.nummer
            End If

            Dim directoryInfo As DirectoryInfo = New DirectoryInfo(administratie.directory)
            Dim foundFiles() As FileInfo = GeneralFunctions.GetFiles(directoryInfo, "*.xlh")

            For Each fileInfo As FileInfo In foundFiles
                Call fileInfo.CopyTo(doelDir & "\" & fileInfo.Name, True)
            Next

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - SchrijfXlhFiles"
            Call ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Copies every *.log file from the source administration folder into the target folder, using
    ''' the same target rule and overwriting existing files.
    ''' </summary>
    Private Sub SchrijfLogFiles(administratie As objAdministratie)
        Try
            Fase = 791
            Erbnaam = ""
            Dim doelDir As String
            If (administratie.nieuw = True) Then
                doelDir = Pad & administratie.nummer
            ElseIf (administratie.nieuwNummer <> Nothing) Then
                doelDir = Pad & administratie.nieuwNummer
            Else
                doelDir = Pad & administratie.nummer
            End If

            Dim directoryInfo As DirectoryInfo = New DirectoryInfo(administratie.directory)
            Dim foundFiles() As FileInfo = GeneralFunctions.GetFiles(directoryInfo, "*.log")

            For Each fileInfo As FileInfo In foundFiles
                Call fileInfo.CopyTo(doelDir & "\" & fileInfo.Name, True)
            Next

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - SchrijfLogFiles"
            Call ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Copies every journal file (*.jrn) from the source administration folder into the target
    ''' folder, using the same target rule and overwriting existing files.
    ''' </summary>
    Private Sub SchrijfJournaalPosten(administratie As objAdministratie)
        Try
            Fase = 792
            Erbnaam = ""
            Dim doelDir As String
            If (administratie.nieuw = True) Then
                doelDir = Pad & administratie.nummer
            ElseIf (administratie.nieuwNummer <> Nothing) Then
                doelDir = Pad & administratie.nieuwNummer
            Else
                doelDir = Pad & administratie.nummer
            End If

            Dim directoryInfo As DirectoryInfo = New DirectoryInfo(administratie.directory)
            Dim foundFiles() As FileInfo = GeneralFunctions.GetFiles(directoryInfo, "*.jrn")

            For Each fileInfo As FileInfo In foundFiles
                Call fileInfo.CopyTo(doelDir & "\" & fileInfo.Name, True)
            Next

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - SchrijfJournaalPosten"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies one employee sub-file, named as administration number, filePart, employee number and
    ''' ".dat", into the target folder. A missing source file is skipped without any message.
    ''' Example: administration 12, "LK" and employee 7 read 12LK7.dat.
    ''' </summary>
    Private Sub SchrijfWerknemerBestand(administratie As objAdministratie, werkNemer As objWerknemer, filePart As String)
        Try
            Erbnaam = ""
            Fase = 501

            Dim bronFile = administratie.directory & "\" & administratie.nummer & filePart & werkNemer.nummer & ".dat"

            If File.Exists(bronFile) = False Then Exit Sub

            Fase = 503
            Dim doelFile As String

            ' A new or renumbered administration keeps the employee's number. For an existing
            ' administration, a new employee keeps its number, while any other employee is written
            ' under werkNemer.nieuwNummer.
            If administratie.nieuw = True Then
                Fase = 505
                doelFile = Pad & administratie.nummer & "\" & administratie.nummer & filePart & werkNemer.nummer & ".dat"
            ElseIf administratie.nieuwNummer <> Nothing Then
                Fase = 507
                doelFile = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & filePart & werkNemer.nummer & ".dat"
            Else
                Fase = 509
                If werkNemer.nieuw = True Then
                    Fase = 511
                    doelFile = Pad & administratie.nummer & "\" & administratie.nummer & filePart & werkNemer.nummer & ".dat"
                Else
                    Fase = 513
                    doelFile = Pad & administratie.nummer & "\" & administratie.nummer & filePart & werkNemer.nieuwNummer & ".dat"
                End If
            End If

            Fase = 578
            Erbnaam = bronFile & "  " & doelFile
            File.Copy(bronFile, doelFile, True)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - SchrijfWerknemerBestand"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets SectorID and copies it into Oude. From 2021 it comes from entry 14. Earlier years scan
    ''' fund slots 11 to 20 (entries 350 to 620 in steps of 30) for the first fund named "WNSWA*"
    ''' whose entry +28 starts with "SRCODE=", and take the three characters after it. Example:
    ''' "SRCODE=12345" gives "123". Without a match, SectorID stays "".
    ''' </summary>
    Private Sub BepaalSector()
        Dim SchrijfRegel As Integer

        Try
            If ditJaar >= 2021 Then
                SectorID = importGegevens(14)
            Else
                SectorID = ""
                For SchrijfRegel = 350 To 620 Step 30
                    If importGegevens(SchrijfRegel + 2) = "WNSWA*" _
                    AndAlso Strings.Left(importGegevens(SchrijfRegel + 28), 7) = "SRCODE=" Then
                        SectorID = Mid(importGegevens(SchrijfRegel + 28), 8, 3)
                        Exit For
                    End If
                Next
            End If
            Oude = SectorID

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - Bepaalsector"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the first lvp6 row whose column 15 equals "HK=" followed by the sector number. It
    ''' marks the fund block at Yplek as WHK with "J", stores that row's column 1 at Yplek+23 and
    ''' sets WHKingevoegd. Without a match, nothing changes and the flag keeps its old value.
    ''' </summary>
    Private Sub DoeWHKinvoegen(SectorNummer As String, Yplek As Integer)
        Dim certHKsector As String

        Try
            certHKsector = "HK=" & SectorNummer

            Dim iLVP As Integer = 0

            For iLVP = 1 To LvpLaatste
                If (lvp6(iLVP, 15) = certHKsector) Then
                    importGegevens(Yplek + 23) = lvp6(iLVP, 1)
                    importGegevens(Yplek) = "WHK"
                    importGegevens(Yplek + 1) = "J"
                    WHKingevoegd = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_07StartImport - DoeWhkInvoegen"
            Call ErPres()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Checks if the Cao Code currently present on the Werknemer or Werkgever still exists.
    ''' </summary>
    ''' <param name="wgOrWnArray"></param>
    ''' <param name="indexNumber"></param>
    ''' <returns></returns>
    Private Function CaoCodeExists(wgOrWnArray As String(), indexNumber As Integer) As Boolean
        ' The value must contain " - ", and its part before the first hyphen, trimmed, must be
        ' numeric. It is then compared as text with the part before the first hyphen of each Cao
        ' entry. Example: "1234 - TEXT" matches a Cao entry "1234-OTHER". Nothing, or a value
        ' without the separator, gives False.
        Dim wgOrWnCaoCode As String = wgOrWnArray(indexNumber)

        ' Cao codes typically have the format "1234 - TEXT"
        If wgOrWnCaoCode Is Nothing OrElse Not wgOrWnCaoCode.Contains(" - ") Then
            Return False
        End If

        Dim parts As String() = wgOrWnCaoCode.Split(New Char() {"-"c})
        Dim wgOrWnCaoNumber As String = parts(0).Trim()

        ' Check if the extracted number is numeric
        If Not IsNumeric(wgOrWnCaoNumber) Then
            Return False
        End If

        ' Iterate over the array and extract numbers from each string element
        For index As Integer = 0 To UBound(Cao)
            ' Entries that are Nothing are treated as empty text and never match.
            Dim caoArrayString As String = If(Cao(index), "")

            If caoArrayString.Contains("-") Then
                Dim caoArrayNumber As String = caoArrayString.Split(New Char() {"-"c})(0).Trim()

                If wgOrWnCaoNumber = caoArrayNumber Then
                    CaoCodeExists = True
                    Exit Function
                End If
            End If
        Next

        Return False
    End Function
#End Region
End Class
