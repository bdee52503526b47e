' Runs a repair pass over a data folder with one subfolder per employer: each employer's files are
' checked, missing standard files are recreated from template files, per-employer employee indexes
' are rebuilt, and then a combined employer index is written. Reorganiseren drives the whole pass.
' Fase1 collects the folder names into WGdirs. Then, for each employer in order, Fase2 lists its
' files, Fase3 checks that it has an employer file, Fase4 to Fase7 repair files and build the
' employee index, and Fase8 optionally checks booking lines. Fase20 and SchrijfWgDir then write
' the employer index. The phases share state through form fields (WGdirs, bestanden, werkNemers
' and the counters), so they must run in this order for one employer before the next starts.
' Messages go to lst_Logboek, where lines in capitals mark findings.
Imports System.IO
Imports SelnoDor.GeneralFunctions
Imports LogiSal.DataClasses
Imports LogiSal.InitDataClasses
Imports C1.Win.C1Report
Imports LogiSal.CustomTextBoxes
Imports LogiSal.CustomLabels

Public Class frm_Reorg

    ''' <summary>
    ''' Built from the settings key at the start of every run; the value is kept only in this field.
    ''' </summary>
    Private licentieNummer As String
    Private licentieJaar As String


    ''' <summary>
    ''' Employer folder names, filled from index 1 by Fase1, so slot 0 stays empty. A slot set to
    ''' "XXX" marks an employer that Fase4 to Fase8 skip. Fase20 later replaces each entry with
    ''' "number name".
    ''' </summary>
    Private WGdirs(1000) As String
    ''' <summary>
    ''' Upper-cased file names of the current employer's folder. Fase2 fills it from index 0 and
    ''' overwrites it for each employer, so Fase3 to Fase8 always see only one employer's files.
    ''' </summary>
    Private bestanden(100000) As String
    ''' <summary>
    ''' Count of valid entries in bestanden. Loops run from 0 to bestandLaatste - 1, so any entries
    ''' left from a larger earlier employer are ignored.
    ''' </summary>
    Private bestandLaatste As Integer
    Private EersteWG As Boolean
    Private foutenGevonden As Boolean
    ''' <summary>
    ''' Indexed by the numeric employer number (0 to 1000). Fase4 sets an entry when any XLH file is
    ''' present in that employer's folder.
    ''' </summary>
    Private aangifteTrue() As Boolean = New Boolean(1000) {}
    ''' <summary>
    ''' Employee slots for the current employer, used from index 1. Fase5 fills them with
    ''' four-character numbers. CheckGeboorteDatum rewrites each valid slot to "number name", and
    ''' DeleteWerknemer shifts later slots down over a removed one.
    ''' </summary>
    Private werkNemers(10000) As String
    Private werknemerLaatste As Integer
    ''' <summary>
    ''' Ensures that werkNemerLaatstGeopend is set only from the first employer that has employees.
    ''' </summary>
    Private werknemerEerste As Boolean
    ''' <summary>
    ''' Running sum of werknemerLaatste over all employers, as counted before Fase7 removes any
    ''' employees.
    ''' </summary>
    Private werknemerTotaal As Integer
    ''' <summary>
    ''' Largest employee count of any employer in the run. Like EmpiesTeller and wgsTeller,
    ''' Reorganiseren resets it, so a second run on the same form counts afresh.
    ''' </summary>
    Private werkgeverGrootste As Integer
    ''' <summary>
    ''' The two flags together let frm_Reorg_Activated show the closing message only for a run that
    ''' has not yet shown one, such as the run started from frm_Reorg_Load.
    ''' </summary>
    Private reorganiserenVoltooid As Boolean = False
    Private messageboxDone As Boolean = False
    ''' <summary>
    ''' Counts every employee file found in Fase5, including employees that Fase7 later leaves out
    ''' of the index. It appears in the summary and in leeg13.
    ''' </summary>
    Private EmpiesTeller As Integer
    Private wgsTeller As Integer
    ''' <summary>
    ''' Set by Ctrl+R. When set, the run skips the confirmation question, and a run without findings
    ''' ends the program without showing a message.
    ''' </summary>
    Dim SnelSluit As Boolean = False

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        EindeKlik()
    End Sub


    ''' <summary>
    ''' Clears the error context, closes the form (which runs frm_Reorg_FormClosing and saves the
    ''' settings), and then ends the whole process with End.
    ''' </summary>
    Public Sub EindeKlik()
        Try
            Fase = 0
            ErBnaam = ""

            Me.Close()
            End
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Sub EindeKlik"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Start_Click(sender As Object, e As EventArgs) Handles cmd_Start.Click
        StartReorganiseren()
    End Sub

    ''' <summary>
    ''' Runs the full pass and then reports the counts. The summary is built from wgsTeller and
    ''' EmpiesTeller, which Reorganiseren resets and the phases fill during the run.
    ''' </summary>
    Public Sub StartReorganiseren()
        Dim boodschap_Renamed As String = ""
        Dim v As String = ""
        Try
            Fase = 0
            ErBnaam = ""

            Reorganiseren()
            ' foutenGevonden is set by any phase that logs a finding, so this choice reflects
            ' every employer checked in the run.
            If foutenGevonden Then
                boodschap_Renamed = "Reorganiseren is voltooid." + Environment.NewLine +
                    "Werkgevers: " + wgsTeller.ToString() + ". Werknemers: " + EmpiesTeller.ToString() + "." + Environment.NewLine & "Er zijn bijzonderheden." + Environment.NewLine & "Klik op OK en bekijk de regels met HOOFDLETTERS."
            Else
                boodschap_Renamed = "Reorganiseren is voltooid." + Environment.NewLine +
                    "Werkgevers: " + wgsTeller.ToString() + ". Werknemers: " + EmpiesTeller.ToString() + "." + Environment.NewLine & "Er zijn geen bijzonderheden."

            End If

            v = System.DateTime.Today.ToString("dd/MM/yyyy")
            ' Stores employers, employees, largest employer and today's date joined by asterisks,
            ' for example "12*340*85*" followed by the date. The "/" in the format is replaced by
            ' the culture's date separator.
            instellingen.leeg13 = wgsTeller.ToString + "*" + EmpiesTeller.ToString + "*" + werkgeverGrootste.ToString + "*" + v

            ' Set before any message appears, so that the Activated event raised when the message
            ' box closes does not show a second message.
            messageboxDone = True

            ' With quick close and no findings the program ends without a message. In every other
            ' case the summary is shown.
            If Not foutenGevonden And SnelSluit Then
                Me.EindeKlik()
            Else
                MessageBox.Show(boodschap_Renamed, "LogiSal Reorganiseren", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Start Reorganiseren"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Covers runs that StartReorganiseren did not start, mainly the automatic run from
    ''' frm_Reorg_Load. Because that run leaves messageboxDone False, the message is shown the next
    ''' time the form is activated.
    ''' </summary>
    Private Sub frm_Reorg_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Dim boodschap_Renamed As String
        Try
            Fase = 0
            ErBnaam = ""
            If messageboxDone = False AndAlso reorganiserenVoltooid = True Then
                If foutenGevonden Then
                    boodschap_Renamed = "Reorganiseren is voltooid." & Environment.NewLine & "Er zijn bijzonderheden." & Environment.NewLine & "Klik op OK en bekijk de regels met HOOFDLETTERS."
                Else
                    boodschap_Renamed = "Reorganiseren is voltooid. Er zijn geen bijzonderheden."
                    ' On a clean automatic run, QuitApplication is called before the message is
                    ' built and shown.
                    QuitApplication()
                End If
                messageboxDone = True
                MessageBox.Show(boodschap_Renamed, "LogiSal Reorganiseren", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - frm_Reorg_Activated"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the menu choice and the slip print choice, then saves the settings. For one multiUser
    ''' value, the last opened and ordering choices are first copied into gebruiker so that they are
    ''' saved with it.
    ''' </summary>
    Private Sub frm_Reorg_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""

            instellingen.keuzeMenu = ""
            instellingen.SlipIDPrinten = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend 'laatst geopende werkgever
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde 'volgorde van de werkgevers
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend 'laatst geopende werknemer
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde 'volgorde van de werknemers
            End If
            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - frm_Reorg_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Reorg_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter moves focus onward as Tab does, F1 and F2 open the help page, and Ctrl+R
            ' starts a quick run. Errors here are caught and dropped without any report.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/reorganiseren")
            ElseIf (e.KeyCode And Keys.KeyCode) = Keys.R AndAlso e.Control Then
                SnelSluit = True
                StartReorganiseren()

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets tooltips, may hide the employer list, and when the menu choice is "VanJaarX" starts the
    ''' reorganisation at once without the Start button.
    ''' </summary>
    Private Sub frm_Reorg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            Call SetToolTips(Me)
            Application.EnableVisualStyles()

            ' Toon de lijst met Werkgevers niet
            If instellingen.multiUser = "199959" Then
                ' The list is hidden only for a three-character access value between 1 and 999,
                ' for example "012", where Val gives 12.
                If (Val(gebruiker.alleenToegangTot) > 0 And Val(gebruiker.alleenToegangTot) < 1000) AndAlso gebruiker.alleenToegangTot.Length = 3 Then
                    lst_Werkgevers.Visible = False

                    lbl_Werkgevers.Visible = False

                End If
            End If

            ' The menu choice is cleared before the run so that a later load of the form does not
            ' start a run again.
            If instellingen.keuzeMenu = "VanJaarX" Then
                Me.Refresh()
                ' Mono shows a form only after its Load, and Show in Load changes nothing unless
                ' the form is hidden first; Windows shows it at once.
                Me.Hide()
                Me.Show()
                Pause(1)
                Me.Refresh()
                Me.Show()
                instellingen.keuzeMenu = ""
                Call Reorganiseren()

            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - frm_Reorg_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads exactly ten user numbers from userlist.kop and writes "0" as the first line of each
    ''' five-character user's .kop file. If userlist.kop has fewer than ten lines, ReadLine returns
    ''' Nothing, the Replace call throws, and the function returns False.
    ''' </summary>
    Private Function UsersToInactief() As Boolean
        Dim userNrs(10) As String
        Dim kopIn(30) As String
        Dim kopUit(30) As String

        Try
            Fase = 10
            ErBnaam = Pad & "userlist.kop"
            Using kopFile As New StreamReader(ErBnaam)
                For t As Integer = 1 To 10
                    ' Quote marks are removed so that a stored value such as "12345" in quotes
                    ' gives a clean five-character number.
                    userNrs(t) = kopFile.ReadLine.Replace("""", "")
                Next
            End Using
            Fase = 20
            For t As Integer = 1 To 10
                ' Entries of any other length, including empty ones, are skipped.
                If userNrs(t).Length = 5 Then
                    ErBnaam = Pad & "user" & userNrs(t) & ".kop"
                    kopUit = File.ReadAllLines(ErBnaam)
                    ' Only the first line is changed; every other line of the user file is written
                    ' back as it was read.
                    kopUit(0) = "0"
                    File.WriteAllLines(ErBnaam, kopUit)
                End If
            Next
            Return True
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - UsersToInactief"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes leftover "tezippenmap" folders from the data folder, then lists every remaining
    ''' subfolder into WGdirs and lst_Werkgevers. It returns False only on an error, or when the
    ''' count check below finds no folders.
    ''' </summary>
    Private Function Fase1() As Boolean
        Dim directoriesInPad As String
        Dim werkgeverNummer As String
        Dim fileTeller As Integer = 1
        Try
            Fase = 120
            lst_Logboek.Items.Add("Map = " & Pad)
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()

            Dim FoldersWhereToZip(1000) As String
            Dim aantalMappen As Integer = 0
            ' At most 1000 folders are considered for deletion, stored from index 1.
            Dim direct() As String = Directory.GetDirectories(Pad)
            For Each folder In direct
                aantalMappen = aantalMappen + 1
                FoldersWhereToZip(aantalMappen) = folder
                If aantalMappen = 1000 Then
                    Exit For
                End If
            Next

            Fase = 125
            For j1 As Integer = 1 To aantalMappen
                Dim string1 As String = FoldersWhereToZip(j1).ToLower
                ' The match is on the lower-cased full path, so the text may appear anywhere in
                ' the folder name.
                If InStr(string1, "tezippenmap") > 0 Then
                    Directory.Delete(FoldersWhereToZip(j1), True)
                    lst_Logboek.Items.Add("Verwijderd " & FoldersWhereToZip(j1))
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                End If
            Next

            ' Fase1 Index of de database maken
            Pause(1)
            directoriesInPad = Pad

            Fase = 101
            ' The folder is enumerated again after the deletions, so folders that were removed do
            ' not become employers.
            Dim directories = New List(Of String)(Directory.EnumerateDirectories(directoriesInPad))

            Fase = 103
            For Each foundDirectory In directories
                ' Every subfolder is taken, whatever its name. Folders without an employer file
                ' are marked "XXX" later by Fase3.
                WGdirs(fileTeller) = Path.GetFileName(foundDirectory)
                lst_Logboek.Items.Add(Path.GetFileName(foundDirectory))
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()

                fileTeller += 1
            Next

            ' WgDirectorylaatste ends one above the number of folders: three folders give 4, and
            ' the loops run from 1 to WgDirectorylaatste - 1, which is 1 to 3.
            Fase = 105
            'laatste Bestand map uitgeteld
            WgDirectorylaatste = fileTeller

            Fase = 107
            ' fileTeller starts at 1, so this test only sees 0 if that start value changes.
            If WgDirectorylaatste = 0 Then
                MessageBox.Show("Er zijn geen directories met werkgevers aangetroffen.", "LogiSal Reorganiseren", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            'Lijst van alle werkgevers in de listbox, aparte listbox
            Fase = 109
            ' The list first shows bare folder names; Fase20 later replaces them with "number
            ' name".
            For fileTeller = 1 To WgDirectorylaatste - 1

                werkgeverNummer = WGdirs(fileTeller)
                lst_Werkgevers.Items.Add(werkgeverNummer)

            Next
            Return True
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase1"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills bestanden with the upper-cased names of the files directly in this employer's folder
    ''' and sets bestandLaatste. Subfolders are not listed.
    ''' </summary>
    Private Sub Fase2(index As Integer)
        Dim filesInPad As String
        Dim fileTeller As Integer = 0
        ErBnaam = ""
        Fase = 201
        Try
            lst_Logboek.Items.Add(WGdirs(index) & " Fase 2 Ophalen bestanden")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()
            Fase = 203
            ' Pad must end with a path separator, because the folder path is built by plain
            ' concatenation.
            filesInPad = Pad & WGdirs(index) & "\"

            ErBnaam = filesInPad
            Fase = 205
            For Each foundFile In Directory.GetFiles(filesInPad)
                Fase = 207
                ' Upper-casing here lets the later phases compare names with upper-case patterns
                ' such as "GRT.DAT" or "EM".
                bestanden(fileTeller) = Path.GetFileName(foundFile).ToUpper
                fileTeller += 1
            Next
            Fase = 209
            ' If GetFiles throws, this line is not reached and bestandLaatste keeps the previous
            ' employer's count.
            bestandLaatste = fileTeller

            Return
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase2"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Keeps an employer only if its folder holds a file named after the folder number followed by
    ''' "WG". Otherwise it marks the employer "XXX" so that the later phases skip it.
    ''' </summary>
    Private Sub Fase3(index As Integer)
        Dim bestaansRecht As Boolean = False
        Try
            Fase = 0
            ErBnaam = ""
            lst_Logboek.Items.Add(WGdirs(index) & " Fase 3 Vaststellen bestaansrecht")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()
            Fase = 10
            For fileTeller = 0 To bestandLaatste - 1
                ' For folder "012", a file "012WG.DAT" passes: characters 3 and 4 are "WG" and the
                ' first three are "012". The length guard keeps both Substring calls in range.
                If bestanden(fileTeller).Length > 4 AndAlso
                        (bestanden(fileTeller).Substring(3, 2).ToUpper = "WG" And
                        bestanden(fileTeller).Substring(0, 3).ToUpper = WGdirs(index).ToUpper) Then
                    bestaansRecht = True
                    Exit For
                End If
            Next
            If bestaansRecht = False Then
                Fase = 30
                foutenGevonden = True
                lst_Logboek.Items.Add(WGdirs(index) & " FATAAL: WERKGEVERSBESTAND ONTBREEKT")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
                ' The marker also makes GetWerkgeverNaam return an empty name, and SchrijfWgDir
                ' leaves this employer out of the index.
                WGdirs(index) = "XXX"
            End If
            Return
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase3"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces missing standard files (grootboek, grootboek 2, looncodes, afdelingen,
    ''' reserveringen) with copies of the template .fix files or with generated defaults. It logs
    ''' ZIP files for manual removal and deletes leftover temporary subfolders.
    ''' </summary>
    Private Sub Fase4(index As Integer)
        Dim bestaansRecht As Boolean = False
        Try
            Fase = 0
            ErBnaam = ""
            ' Employers that Fase3 rejected are skipped. This check is repeated at the start of
            ' every later phase.
            If WGdirs(index) = "XXX" Then
                Return
            End If
            lst_Logboek.Items.Add(WGdirs(index) & " Fase 4 Controle bestaan grootboek en looncodes")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()
            Fase = 10
            ' Any file ending in XLH counts, whatever its prefix. Each length guard in this method
            ' keeps the Substring calls it protects in range.
            For fileTeller = 0 To bestandLaatste - 1
                If bestanden(fileTeller).Length > 4 AndAlso
                        bestanden(fileTeller).Substring(bestanden(fileTeller).Length - 3, 3) = "XLH" Then
                    ' The folder name is converted to a number to index aangifteTrue, so folder
                    ' "012" sets entry 12.
                    aangifteTrue(ConvertToInt32(WGdirs(index))) = True
                    Exit For
                End If
            Next

            Fase = 20
            ' The whole name is compared, so a GRT2 file does not satisfy this test.
            For fileTeller = 0 To bestandLaatste - 1
                If bestanden(fileTeller).Length > 5 AndAlso
                       (bestanden(fileTeller).Substring(3) = "GRT.DAT" And
                       bestanden(fileTeller).Substring(0, 3) = WGdirs(index)) Then
                    bestaansRecht = True
                    Exit For
                End If
            Next

            If bestaansRecht = False Then
                Fase = 30
                foutenGevonden = True
                ' A missing grootboek file counts as a finding. The other replaced standard files
                ' below are logged without setting foutenGevonden.
                System.IO.File.Copy(Pad & "masgrt.fix", Pad & WGdirs(index) & "\" & WGdirs(index) & "grt.dat")

                lst_Logboek.Items.Add(WGdirs(index) & " GROOTBOEKBESTAND ONTBREEKT.")
                lst_Logboek.Items.Add("Er is een nieuw (standaard) grootboekschema ingelezen.")
                lst_Logboek.Items.Add("UW OPDRACHT: Pas dit schema indien gewenst aan.")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
            End If

            Fase = 40
            bestaansRecht = False
            For fileTeller = 0 To bestandLaatste - 1
                ' For folder "012", the name "012GRT2.DAT" has "GRT2" at positions 3 to 6.
                If bestanden(fileTeller).Length > 6 AndAlso
                       (bestanden(fileTeller).Substring(3, 4) = "GRT2" And
                       bestanden(fileTeller).Substring(0, 3) = WGdirs(index)) Then
                    bestaansRecht = True
                    Exit For
                End If
            Next

            If bestaansRecht = False Then
                Fase = 50
                System.IO.File.Copy(Pad & "masgrt2.fix", Pad & WGdirs(index) & "\" & WGdirs(index) & "grt2.dat")
                lst_Logboek.Items.Add(WGdirs(index) & " GROOTBOEK-2-BESTAND ONTBREEKT.")
                lst_Logboek.Items.Add("Er is een nieuw (standaard) grootboekschema ingelezen.")
                lst_Logboek.Items.Add("UW OPDRACHT: Pas dit schema indien gewenst aan.")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
            End If

            Fase = 60
            bestaansRecht = False
            For fileTeller = 0 To bestandLaatste - 1
                ' The whole remainder must be "LK.DAT", so per-employee files such as
                ' "012LK0005.DAT" do not count as the employer's looncode file.
                If bestanden(fileTeller).Length > 4 AndAlso
                       (bestanden(fileTeller).Substring(3) = "LK.DAT" And
                       bestanden(fileTeller).Substring(0, 3) = WGdirs(index)) Then
                    bestaansRecht = True
                    Exit For
                End If
            Next
            If bestaansRecht = False Then
                Fase = 70
                System.IO.File.Copy(Pad & "maslk.fix", Pad & WGdirs(index) & "\" & WGdirs(index) & "lk.dat")
                lst_Logboek.Items.Add(WGdirs(index) & " LOONCODE BESTAND ONTBREEKT.")
                lst_Logboek.Items.Add("Er is een nieuw (standaard) looncodebestand ingelezen.")
                lst_Logboek.Items.Add("UW OPDRACHT: Pas de looncodes indien gewenst aan.")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
            End If

            Fase = 80
            bestaansRecht = False
            For fileTeller = 0 To bestandLaatste - 1
                ' Any file whose name starts with the number followed by "AFD" satisfies this
                ' test, whatever its extension.
                If bestanden(fileTeller).Length > 5 AndAlso
                       (bestanden(fileTeller).Substring(3, 3) = "AFD" And
                       bestanden(fileTeller).Substring(0, 3) = WGdirs(index)) Then
                    bestaansRecht = True
                    Exit For
                End If
            Next
            If bestaansRecht = False Then
                Fase = 90
                lst_Logboek.Items.Add(WGdirs(index) & " BESTAND AFDELINGEN EN EXPORT ONTBREEKT.")
                lst_Logboek.Items.Add("Er is een nieuw (standaard) bestand afdelingen gemaakt.")
                lst_Logboek.Items.Add("UW OPDRACHT: Pas de namen van de afdelingen (zie WG) indien gewenst aan.")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
                ' Unlike the other defaults, this file is generated by code rather than copied
                ' from a template.
                Call CreateBestandAfdelingen(ConvertToInt32(WGdirs(index)))
            End If

            Fase = 100
            bestaansRecht = False
            For fileTeller = 0 To bestandLaatste - 1
                ' For folder "012", a name such as "012RESER.DAT" has "RESER" at positions 3 to 7.
                If bestanden(fileTeller).Length > 7 AndAlso
                   (bestanden(fileTeller).Substring(3, 5) = "RESER" And
                   bestanden(fileTeller).Substring(0, 3) = WGdirs(index)) Then
                    bestaansRecht = True
                    Exit For
                End If
            Next
            Fase = 105
            If bestaansRecht = False Then
                lst_Logboek.Items.Add(WGdirs(index) & " BESTAND RESERVERINGEN ONTBREEKT.")
                lst_Logboek.Items.Add("Er is een nieuw (standaard) bestand reserveringen gemaakt.")
                lst_Logboek.Items.Add("UW OPDRACHT: Richt RESERVERINGEN opnieuw in.")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
                File.Copy(Pad & "masreser.fix", Pad & WGdirs(index) & "\" & WGdirs(index) & "reser.dat")
            End If

            lst_Logboek.Items.Add("Controle op zipmappen die weg kunnen")

            Fase = 110

            For fileTeller = 0 To bestandLaatste - 1
                ' Files containing "ZIP" anywhere in their name are only reported here, never
                ' deleted.
                If bestanden(fileTeller).IndexOf("ZIP") <> -1 Then
                    lst_Logboek.Items.Add("ZIPFILE " & bestanden(fileTeller) & " GEVONDEN IN MAP: " & WGdirs(index) & " SVP VERWIJDEREN.")

                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()

                End If
            Next

            Fase = 130
            Dim FoldersWhereToZip(100) As String
            Dim aantalMappen As Integer = 0
            ' Only the first 100 subfolders of the employer folder are examined.
            Dim direct() As String = Directory.GetDirectories(Pad & WGdirs(index) & "\")
            For Each folder In direct
                aantalMappen += 1
                FoldersWhereToZip(aantalMappen) = folder
                If aantalMappen = 100 Then
                    Exit For
                End If
            Next

            Fase = 135
            For j1 As Integer = 1 To aantalMappen
                Dim string1 As String = FoldersWhereToZip(j1).ToLower
                If InStr(string1, "tezippenmap") > 0 Then
                    Directory.Delete(FoldersWhereToZip(j1), True)
                    lst_Logboek.Items.Add("Verwijderd " & FoldersWhereToZip(j1))
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                ElseIf InStr(string1, "esstemp") > 0 Then
                    Directory.Delete(FoldersWhereToZip(j1), True)
                    lst_Logboek.Items.Add("Verwijderd " & FoldersWhereToZip(j1))
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                End If
            Next

            Return
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase4"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Collects the employee numbers of the current employer from its employee files into
    ''' werkNemers, counts them, and logs every file whose name contains "CONFLICT" as a finding.
    ''' </summary>
    Private Sub Fase5(index As Integer)
        Dim fileTeller As Integer = 1
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 3
            If WGdirs(index) = "XXX" Then
                Return
            End If

            Fase = 5
            lst_Logboek.Items.Add(WGdirs(index) & " Fase 5 Indexeren werknemers")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()
            Fase = 6
            ' Clearing the array leaves every unused slot as Nothing, which Fase7 and
            ' DeleteWerknemer depend on to stop at the end of the list.
            Array.Clear(werkNemers, 0, 10000)
            Fase = 8
            For j = 0 To bestandLaatste - 1
                ' A conflict file is only logged; it is never taken as an employee, even when its
                ' name contains the "EM" prefix.
                If bestanden(j).IndexOf("CONFLICT") <> -1 Then
                    foutenGevonden = True
                    lst_Logboek.Items.Add("CONFLICT " & Pad & WGdirs(index) & "\" & bestanden(j))
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                Else
                    ' For employer "012", the file "012EM0005.DAT" is taken, while "012EMDEX.DAT"
                    ' (the index that WegschrijvenIndex writes) is excluded by the "DEX" test.
                    If (bestanden(j).IndexOf(WGdirs(index) & "EM") <> -1) And (bestanden(j).IndexOf("DEX") = -1) Then
                        ' Takes the four characters after the five-character prefix:
                        ' "012EM0005.DAT" gives "0005".
                        werkNemers(fileTeller) = bestanden(j).Substring(5, 4)
                        fileTeller += 1
                        EmpiesTeller += 1
                    End If
                End If
            Next
            Fase = 11
            ' fileTeller ends one past the last filled slot, so two employees give
            ' werknemerLaatste = 2.
            werknemerLaatste = fileTeller - 1
            werknemerTotaal += werknemerLaatste
            Fase = 15
            If werknemerLaatste > werkgeverGrootste Then
                werkgeverGrootste = werknemerLaatste
            End If

            '#347
            Fase = 17
            If werknemerLaatste = 0 Then
                lst_Logboek.Items.Add(WGdirs(index) & " ER ZIJN GEEN WERKNEMERS")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
            Else
                Fase = 21
                ' The first employee of the first employer with employees becomes the last opened
                ' employee.
                If werknemerEerste = False Then
                    instellingen.werkNemerLaatstGeopend = werkNemers(1)
                    werknemerEerste = True
                End If

            End If

            Return
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase5"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' For each employee found by Fase5, this method makes sure that an LK file and a TE file
    ''' exist. A missing LK file is created empty, a missing TE file is copied from MASRTB.FIX, and
    ''' either case counts as a finding.
    ''' </summary>
    Private Sub Fase6(index As Integer)
        Dim bestaansRecht As Boolean = False
        Dim j As Integer
        Try
            Fase = 0
            ErBnaam = ""
            If WGdirs(index) = "XXX" Then
                Return
            End If

            '***** FASE 6 CONTROLE WERKNEMER BESTANDEN
            lst_Logboek.Items.Add(WGdirs(index) & " Fase 6 Controle werknemerbestanden")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()
            For WerknemerTeller As Integer = 1 To werknemerLaatste
                Fase = 10 + WerknemerTeller
                bestaansRecht = False
                For j = 0 To bestandLaatste - 1
                    ' The match uses IndexOf, so for employee "0005" of "012" any name containing
                    ' "012LK0005" counts, whatever its extension.
                    If (bestanden(j).IndexOf(WGdirs(index) & "LK" & werkNemers(WerknemerTeller)) <> -1) Then
                        bestaansRecht = True
                        Exit For
                    End If
                Next

                If bestaansRecht = False Then
                    foutenGevonden = True
                    lst_Logboek.Items.Add(WGdirs(index) & " WN " & werkNemers(WerknemerTeller) & " LOONCODEBESTAND ONTBREEKT.")
                    lst_Logboek.Items.Add("Er is een nieuw (leeg) looncodebestand voor deze werknemer ingelezen.")
                    lst_Logboek.Items.Add("UW OPDRACHT: Maak nieuwe looncodes voor deze werknemer aan.")
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                    ' The new file is named with a lower-case ".dat", while the names compared
                    ' above were upper-cased in Fase2.
                    File.Create(Pad & WGdirs(index) & "\" & WGdirs(index) & "LK" & werkNemers(WerknemerTeller) & ".dat")
                End If

                Fase = 120 + WerknemerTeller
                bestaansRecht = False
                For j = 0 To bestandLaatste - 1
                    If (bestanden(j).IndexOf(WGdirs(index) & "TE" & werkNemers(WerknemerTeller)) <> -1) Then
                        bestaansRecht = True
                        Exit For
                    End If
                Next

                If bestaansRecht = False Then
                    foutenGevonden = True
                    lst_Logboek.Items.Add(WGdirs(index) & " WN " & werkNemers(WerknemerTeller) & " RTB ONTBREEKT.")
                    lst_Logboek.Items.Add("Er is een nieuw (leeg) boodschapveld voor deze werknemer ingelezen.")
                    lst_Logboek.Items.Add("UW OPDRACHT: geen (niet belangrijk).")
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                    ' The copy target has the same name as the one the search above looked for, so
                    ' a later run finds it.
                    System.IO.File.Copy(Pad & "MASRTB.FIX", Pad & WGdirs(index) & "\" & WGdirs(index) & "TE" & werkNemers(WerknemerTeller) & ".dat")
                End If
            Next

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase6"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes a default afdelingen file of 151 lines for the given employer number, padded to three
    ''' digits (12 gives "012\012afd.dat").
    ''' </summary>
    Private Sub CreateBestandAfdelingen(wgNummer As Integer)
        Dim buit(150) As String

        Dim j As Integer
        Dim Commando As String

        Try
            Fase = 0

            ' ToString("000") gives the same three-digit folder name that Fase1 listed.
            Commando = Pad & wgNummer.ToString("000") & "\" & wgNummer.ToString("000") & "afd.dat"
            ErBnaam = Commando

            Fase = 10
            For j = 1 To 100
                buit(j - 1) = "Afdeling " & j
            Next j
            buit(100) = "Geen"
            buit(101) = "c:\temp\JpLogi"

            buit(102) = "4"
            For j = 103 To 150
                buit(j) = "0"
            Next
            Fase = 20
            ' WriteAllLines replaces any existing file of the same name.
            File.WriteAllLines(ErBnaam, buit)

            Return
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - CreateBestandAfdelingen"
            ErPres()
        End Try
    End Sub

    Private Sub Fase7(index As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            If WGdirs(index) = "XXX" Then
                Return
            End If

            '***** FASE 7 Index maken
            '********* verwijderen werknemer (bestanden) en dus niet meenemen in index
            lst_Logboek.Items.Add(WGdirs(index) & " Fase 7 Index maken van de werknemers")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()

            For WerknemerTeller As Integer = 1 To werknemerLaatste
                Fase = 10 + WerknemerTeller
                ' After removals, the slots past the shortened list hold Nothing (see the
                ' Array.Clear in Fase5). This exit stops the loop there, because the For upper
                ' bound was fixed on entry.
                If IsNothing(werkNemers(WerknemerTeller)) Then
                    Exit For
                End If
                ' On success, CheckGeboorteDatum has already rewritten this slot to "number name".
                If CheckGeboorteDatum(WGdirs(index), werkNemers(WerknemerTeller), WerknemerTeller) = False Then
                    foutenGevonden = True
                    lst_Logboek.Items.Add(WGdirs(index) & " Geboortedatum bestaat niet. WERKNEMER " & werkNemers(WerknemerTeller) & " WORDT NIET OPGENOMEN IN INDEX.")
                    lst_Logboek.Items.Add("OPDRACHT: Wij adviseren u dit bestand te verwijderen.")
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                    ' The employee is only taken out of the index; the employee files stay on
                    ' disk.
                    DeleteWerknemer(werkNemers(WerknemerTeller))

                    WerknemerTeller -= 1
                End If
            Next
            ' Writes the slots 1 to werknemerLaatste as they stand after any removals.
            WegschrijvenIndex(WGdirs(index))

            Return
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase7"
            ErPres()
        End Try
    End Sub

    Private Function CheckGeboorteDatum(werkgeverNummer As String, werknemerNummer As String, werknemerIndex As Integer) As Boolean
        Dim geboorteDatum As Date

        Try
            Fase = 0
            ErBnaam = Pad & werkgeverNummer & "\" & werkgeverNummer & "EM" & werknemerNummer & ".dat"
            If File.Exists(ErBnaam) Then
                Dim werknemerRegels() As String = File.ReadAllLines(ErBnaam)
                ' Fewer than ten lines means there is no date line, so the check fails and the
                ' employee is left out of the index.
                If werknemerRegels.Count < 10 Then
                    Return False
                End If
                If ConvertToDate(werknemerRegels(9).Replace("""", ""), geboorteDatum, "00/00/0000", False, "") Then
                    ' For "0005", the slot becomes "0005 " followed by the name. If
                    ' CreateEmpDexNaam fails and returns Nothing, the slot becomes "0005 " alone.
                    werkNemers(werknemerIndex) = werknemerNummer & " " & CreateEmpDexNaam(werknemerRegels)
                    Return True
                Else
                    Return False
                End If


            Else
                Return False
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - CheckGeboorteDatum"
            ErPres()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Removes the first slot whose text equals the given number and shifts later slots down by
    ''' one. The comparison is exact, so it only matches slots that CheckGeboorteDatum has not
    ''' already rewritten.
    ''' </summary>
    Private Sub DeleteWerknemer(werknemerNummer As String)
        Try
            Fase = 0
            ErBnaam = ""
            For fileTeller As Integer = 1 To werknemerLaatste
                If werkNemers(fileTeller) = werknemerNummer Then
                    'Move up werknemers
                    For ft As Integer = fileTeller To werknemerLaatste
                        ' The last step copies slot werknemerLaatste + 1, which is Nothing, into
                        ' the old last slot.
                        werkNemers(ft) = werkNemers(ft + 1)
                    Next
                    ' Fase7 and WegschrijvenIndex then see the shortened count.
                    werknemerLaatste -= 1
                    Exit For
                End If

            Next

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - DeleteWerknemer"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the employer's employee index, "nnnemdex.dat", with one quoted "number name" line for
    ''' each remaining employee, in slot order.
    ''' </summary>
    Private Sub WegschrijvenIndex(werkgeverNummer As String)
        Try
            Fase = 0
            ErBnaam = Pad & werkgeverNummer & "\" & werkgeverNummer & "emdex.dat"
            ' The StreamWriter created from a path overwrites the previous index. Leaving the
            ' Using block closes the file, so the Flush before it is not needed for the data to
            ' reach the file.
            Using empDex As New StreamWriter(ErBnaam)
                For bTeller As Integer = 1 To werknemerLaatste
                    empDex.WriteLine("""" & werkNemers(bTeller) & """")
                Next
                empDex.Flush()
            End Using
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - WegschrijvenIndex"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when the slip check box is ticked. It goes through every employee's booking slips
    ''' and logs amounts for codes 100 to 199 that contain more than one dot, plus every line with a
    ''' nonzero value in column 12.
    ''' </summary>
    Private Sub Fase8(index As Integer)

        Try
            Fase = 0
            ErBnaam = ""

            '******FASE 8 CONTROLE WERKBESTANDEN

            '#425
            If WGdirs(index) = "XXX" Then
                Return
            End If

            lst_Logboek.Items.Add(WGdirs(index) & " Fase 8 Controleren boekingsbestanden")
            'Note: It is granted that the slipfiles exists.
            WgNr = WGdirs(index)
            ' WgNr is set on the line before, so that LeesEmpDex works on this employer.
            LeesEmpDex()
            For Werknemer As Integer = 1 To werknemerLaatste
                ' The first four characters of each EmpDex entry are taken as the employee number,
                ' matching the "number name" lines that Fase7 wrote.
                EmpNr = EmpDex(Werknemer).Substring(0, 4)
                Call LeesSlipFile(WGdirs(index), EmpNr)
                For rLoon As Integer = 1 To lsfLaatste
                    Dim slipTeller = 0
                    ' The loop continues until LeesBoeking returns a slip whose first cell is
                    ' "LEEG".
                    While BoeknEind = False
                        slipTeller += 1
                        Fase = 5670
                        LeesBoeking(slipTeller)

                        Fase = 5680
                        If SL(1, 1) = "LEEG" Then
                            BoeknEind = True
                        Else
                            Dim j As Integer = 20
                            ' Booking lines start at row 20 of SL and run until the next row is
                            ' "EINDESLIP".
                            Do While SL(j + 1, 1) <> "EINDESLIP"

                                'Poging om Tweepunten beter en sneller te vinden.
                                If Val(SL(j, 1)) >= 100 And Val(SL(j, 1)) < 200 Then
                                    ' Columns 2, 3 and 4 of each line with a code from 100 to 199
                                    ' are checked one by one, so a single line can log up to three
                                    ' entries.
                                    If CheckTweePunten(SL(j, 2)) Then _
                                        lst_Logboek.Items.Add(("TweePunten: Emp " & EmpNr & " Periode " & SL(1, 2) & " Looncode " & SL(j, 1) & " Bedrag " & SL(j, 2)))
                                    If CheckTweePunten(SL(j, 3)) Then _
                                        lst_Logboek.Items.Add(("TweePunten: Emp " & EmpNr & " Periode " & SL(1, 2) & " Looncode " & SL(j, 1) & " Bedrag " & SL(j, 3)))
                                    If CheckTweePunten(SL(j, 4)) Then _
                                        lst_Logboek.Items.Add(("TweePunten: Emp " & EmpNr & " Periode " & SL(1, 2) & " Looncode " & SL(j, 1) & " Bedrag " & SL(j, 4)))
                                End If

                                '#779
                                If Val(SL(j, 12)) <> 0 Then lst_Logboek.Items.Add("****** SL18/12 BIJ EMP " & EmpNr & " Periode " & SL(1, 2))

                                ' Without this step the Do While loop would test the same row
                                ' forever.
                                j += 1
                            Loop
                        End If
                    End While
                Next
            Next

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase8"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Returns True when a string contains at least two dots. "1.234.56" has its first dot at index
    ''' 1 and its last at index 5, so it returns True; "12.50" returns False. A Nothing value gives
    ''' 0 from InStr and so returns False.
    ''' </summary>
    Private Function CheckTweePunten(ffS As String) As Boolean
        Dim tweePunten As Boolean = False
        Try
            If InStr(ffS, ".") > 0 Then
                If ffS.IndexOf(".") <> ffS.LastIndexOf(".") Then
                    tweePunten = True
                End If
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - CheckTweePunten"
            ErPres()
        End Try
        Return tweePunten
    End Function


    ''' <summary>
    ''' Rebuilds the employer list as "number name" entries and writes it out through SchrijfWgDir.
    ''' It must run after the per-employer loop, because it changes the WGdirs entries that the
    ''' phases use as folder names.
    ''' </summary>
    Private Sub Fase20()
        Try
            Fase = 0
            ErBnaam = ""
            lst_Logboek.Items.Add("Fase 20 Index Werkgevers maken")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()
            lst_Werkgevers.Items.Clear()
            Dim werkgeverNaam As String
            For fileTeller = 1 To WgDirectorylaatste - 1
                werkgeverNaam = GetWerkgeverNaam(WGdirs(fileTeller))
                ' A rejected employer becomes "XXX " with a trailing space, because its name is
                ' empty; SchrijfWgDir therefore trims before comparing.
                WGdirs(fileTeller) = WGdirs(fileTeller) & " " & werkgeverNaam
                lst_Werkgevers.Items.Add(WGdirs(fileTeller))
            Next
            ' wgsTeller is counted while writing, so the summary only counts employers that are
            ' not marked "XXX".
            SchrijfWgDir()

            Return
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase20"
            ErPres()
        End Try
    End Sub

    Private Function GetWerkgeverNaam(werkgeverNummer As String) As String
        Dim regels() As String
        Try
            Fase = 0

            ErBnaam = Pad & werkgeverNummer & "\" & werkgeverNummer & "wg.dat"
            'Note: It is granted that the firm exists.
            If werkgeverNummer = "XXX" Then
                Return ""
            End If
            regels = File.ReadAllLines(ErBnaam)
            ' Quote marks are removed and spaces trimmed from both lines before use.
            Dim eersteRegel As String = regels(0).Replace("""", "").Trim()

            'Er zit een marktnaam in regel 32 (Index 31)
            'Deze wordt dan gebruikt als werkgeversnaam.
            Dim marktNaam As String = regels(31).Replace("""", "").Trim
            ' A name of 25 characters is cut to its first 20; shorter names are used as they are.
            If marktNaam.Length > 0 Then
                If (marktNaam.Length) > 20 Then
                    marktNaam = marktNaam.Substring(0, 20)
                End If
                Return marktNaam
            End If
            Return eersteRegel
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - GetWerkgeverNaam"
            ErPres()
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Writes dexwg.kop with one quoted line for each kept employer and counts those lines in
    ''' wgsTeller. Any existing file of that name is overwritten.
    ''' </summary>
    Private Sub SchrijfWgDir()
        Try
            Fase = 0
            ErBnaam = Pad & "dexwg.kop"
            Using wgDir As New StreamWriter(ErBnaam)
                For fileTeller = 1 To WgDirectorylaatste - 1
                    ' Trim is needed because Fase20 has turned rejected entries into "XXX ".
                    If WGdirs(fileTeller).Trim() <> "XXX" Then
                        wgDir.WriteLine("""" & WGdirs(fileTeller) & """")
                        wgsTeller += 1
                    End If
                Next
                wgDir.Flush()
            End Using
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - SchrijfWgDir"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Resets the run state, asks for confirmation in multi-user mode unless this is a quick run,
    ''' marks users inactive, clears the open-files record, and runs the phases.
    ''' reorganiserenVoltooid is set only when the end is reached without an exception and the user
    ''' did not cancel.
    ''' </summary>
    Private Sub Reorganiseren()
        'Reorganiseren bestand module
        Dim multiBoodschap As String = Nothing
        Try
            Fase = 0
            ErBnaam = ""
            ' Resetting these flags means that frm_Reorg_Activated does not report an earlier run
            ' while this one is busy.
            messageboxDone = False
            reorganiserenVoltooid = False
            'Reinitialiseren
            lst_Logboek.Items.Clear()
            lst_Werkgevers.Items.Clear()
            ' The counters restart at zero, so running twice on the same form does not add up the
            ' totals.
            foutenGevonden = False
            EmpiesTeller = 0
            wgsTeller = 0
            werkgeverGrootste = 0
            werknemerLaatste = 0
            werknemerTotaal = 0
            Me.Refresh()
            'Eventueel opmerking dat een andere gebruiker niet actief mag zijn.
            If instellingen.multiUser = "199959" And SnelSluit = False Then
                ' Answering No quits the program and returns before any file is touched.
                Fase = 10

                multiBoodschap = "Er mogen geen andere gebruikers werken met LogiSal. Wilt u doorgaan?"
                If MessageBox.Show(multiBoodschap, "Reorganiseren", MessageBoxButtons.YesNo) = DialogResult.No Then
                    quitingApplication = True
                    QuitApplication()

                    Return

                End If
            End If

            ' Needs a key of at least 23 characters; a shorter key throws and ends the run through
            ' the catch below.
            licentieNummer = "1" & instellingen.sleutel.Substring(6, 1) & instellingen.sleutel.Substring(12, 1) & instellingen.sleutel.Substring(18, 1) & instellingen.sleutel.Substring(22, 1)
            licentieJaar = instellingen.versieNummer.Substring(0, 4)

            'Alle users op inactief als multiuser
            If instellingen.multiUser = "199959" Then
                ' Failure here is only logged; the run continues.
                Fase = 40
                If UsersToInactief() = True Then
                    lst_Logboek.Items.Add("Users op inactief gezet.")
                Else
                    lst_Logboek.Items.Add("Users op inactief zetten NIET gelukt. Niet echt een probleem.")
                End If
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
            End If

            'Openbestandenfix leegmaken.
            Fase = 50
            ' Runs before any employer is processed, whatever Fase1 then finds.
            SchrijfOpenBestandenFix(True, False)

            lst_Logboek.Items.Add("Openbest.fix leeggemaakt")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()


            ' When Fase1 fails, the employer phases and Fase20 are skipped, but the cleanup steps
            ' below still run.
            If Fase1() Then

                ' Fase2 refills bestanden and Fase5 refills werkNemers for each employer, so the
                ' phases of one employer must not be mixed with those of another.
                For WerkgeverTeller As Integer = 1 To WgDirectorylaatste - 1

                    Fase2(WerkgeverTeller)

                    Fase3(WerkgeverTeller)

                    Fase4(WerkgeverTeller)

                    Fase5(WerkgeverTeller)

                    Fase6(WerkgeverTeller)

                    Fase7(WerkgeverTeller)

                    ' Fase8 is the only optional phase, and it reads the index that Fase7 has just
                    ' written.
                    If chk_SlipFilesCheck.Checked = True Then
                        Fase8(WerkgeverTeller)
                    End If

                Next WerkgeverTeller

                '#579
                Fase20()
            End If

            ' LeegOpenBestandModule and DeleteTmpDirectories run after the index is written and
            ' before the run is marked complete.
            LeegOpenBestandModule()

            DeleteTmpDirectories()

            ' StartReorganiseren and frm_Reorg_Activated check this flag and foutenGevonden when
            ' they report.
            reorganiserenVoltooid = True

            Return
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Reorganiseren"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Deletes, recursively, those subfolders of the data folder whose names are exactly 15
    ''' characters long and start with "tmp". Each deletion that fails is ignored, and the loop
    ''' moves on to the next folder.
    ''' </summary>
    Private Sub DeleteTmpDirectories()
        Const prefix As String = "tmp"
        ' 12 plus the length of "tmp" gives 15, so a folder named "tmp" followed by 12 characters
        ' qualifies.
        Dim deleteFoldersLength As Integer = 12 + prefix.Length
        Dim tmpDirectories = New DirectoryInfo(Pad).GetDirectories()
        For Each tmpDirectory In tmpDirectories
            If (tmpDirectory.Name.Length = deleteFoldersLength AndAlso tmpDirectory.Name.StartsWith(prefix)) Then
                Try
                    ' The Try covers only this deletion, so an error from listing the folders goes
                    ' to the catch in Reorganiseren.
                    System.IO.Directory.Delete(tmpDirectory.FullName, True)
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub

    Private Function CreateEmpDexNaam(regels() As String) As String
        Try
            Dim tussen As String
            Dim voegToe As String

            ' Quote marks are removed and spaces trimmed on every line that is used.
            tussen = regels(0).Replace("""", "").Trim + ", "
            voegToe = ""

            '#705
            If regels(29).Replace("""", "").Trim.Length > 0 Then
                voegToe = regels(29).Replace("""", "").Trim
            ElseIf regels(1).Replace("""", "").Length >= 10 Then
                voegToe = regels(1).Replace("""", "").Substring(0, 10).Trim
            End If

            tussen = tussen + voegToe
            If regels(1).Replace("""", "").Trim.Length > 10 Then
                tussen = tussen & " " & regels(1).Replace("""", "").Substring(10).Trim
            End If

            Return tussen
        Catch ex As Exception
            ErModule = "instellingen - frm_Reorg - CreateEmpDexNaam"
            ErPres()
            Return Nothing
        End Try

    End Function

End Class
