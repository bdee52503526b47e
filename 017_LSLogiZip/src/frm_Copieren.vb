' Lets the user pick administrations, each a folder under Pad named by its three-character number,
' and either copy them to a chosen folder or pack them into a zip with the C1Zip library. Load
' reads the settings and fills the list. The ZIP and helpdesk buttons then ask for a destination,
' refuse Pad itself, and call ActieIsKopieren or ActieIsZippen. ActieIsZippen sends one selected
' administration to DoeC1Zip1 and several to DoeC1ZipVeel. Both copy files into the staging folder
' TijdelijkeMap, add them to the archive, and set zipMislukt on failure so no success message
' appears. Most routines set the shared Fase and ErBnaam so that ErPres can say where an error
' happened.
Imports System.IO
Imports System.IO.Compression
Imports C1.C1Zip
Imports SelnoDor


Public Class frm_Copieren
    ''' <summary>
    ''' Text matched by FindAdministratie; it is a substring of an administration number.
    ''' </summary>
    Private administratieNummer As String
    ''' <summary>
    ''' Administrations read by FillListWerkgevers, kept in the sort order shown in the list box.
    ''' </summary>
    Private listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Digits typed in the list box so far, used for type-ahead search by number; it is reset when
    ''' the list gets focus.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Turned off by navigation keys and on by any other key, so arrow or page movement does not
    ''' trigger a search with the old digits.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' True when the program was started with the argument VanWg; the Shown handler then starts the
    ''' helpdesk zip on its own.
    ''' </summary>
    Private VanWg As Boolean = False
    ''' <summary>
    ''' Reset at the start of ActieIsZippen and set by the zip routines when adding files fails;
    ''' while True the success message is suppressed.
    ''' </summary>
    Private zipMislukt As Boolean = False

#Region "Standaard routines"
    ''' <summary>
    ''' Saves the settings on every close, so the destination and sort order chosen in this session
    ''' persist.
    ''' </summary>
    Private Sub frm_Copieren_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Fase and ErBnaam are reset at the start of each handler so that a report from ErPres
            ' names this handler's step, not a stale one.
            Fase = 0
            ErBnaam = ""
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - frm_Copieren_FormClosing"
            ErPres()
        End Try
    End Sub
    Private Sub frm_Copieren_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control, the same as Tab.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 both open the help page for copying.
                Help.ShowHelp(Me, "https://support.renvofen.example/kennisbank/", "kopieren-logisal")
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - frm_Copieren_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Copieren_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try
            Fase = 0
            ErBnaam = ""
            ' StartAltijd runs once per process; the shared flag stops it from running again if
            ' the form is loaded a second time.
            If Not StarterAlGedaan Then
                StartAltijd()
                StarterAlGedaan = True
            End If
            ' When multiUser holds the value checked here, the user's own menu and start-screen
            ' settings replace the shared ones, and the destination comes from the user record
            ' instead of copieerAdres.
            If instellingen.multiUser = "199959" Then
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If

            If instellingen.multiUser = "199959" Then
                Bestemming = gebruiker.directoryForZip
            Else
                Bestemming = instellingen.copieerAdres
            End If

            Fase = 35
            ' Trims a doubled trailing separator: "D:\Back\\" becomes "D:\Back\". A single
            ' trailing backslash is kept, because file names are later appended straight to
            ' Bestemming.
            If Strings.Right(Bestemming, 2) = "\\" Then
                Bestemming = Bestemming.Substring(0, Bestemming.Length - 1)
            End If

            Fase = 40
            ' werkGeverVolgorde "0" means sorted by number and anything else by name. Setting
            ' Checked can raise rdb_WerkGeverNummer_CheckedChanged, which already refills the
            ' list; the explicit call below still fills it when the value did not change.
            If instellingen.werkGeverVolgorde = "0" Then
                rdb_WerkGeverNummer.Checked = True
                rdb_WerkgeverNaam.Checked = False
            Else
                rdb_WerkGeverNummer.Checked = False
                rdb_WerkgeverNaam.Checked = True
            End If
            FillListWerkgevers()
            ' Sets the main button's caption and the password checkbox to match the zip or copy
            ' choice.
            ZipOfKopieer()

            ' Enables the list and the action buttons.
            Controles(False)

            ' Als opgestart vanuit wachtwoorden dan automatisch helpdesk zippen
            VanWg = False
            ' The argument must equal "VanWg" exactly; any other argument is ignored.
            For Each arg As String In My.Application.CommandLineArgs
                If arg = "VanWg" Then
                    VanWg = True
                End If
            Next
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - frm_Copieren_Load"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Saves the settings before shutting down, so that QuitApplication does not lose the chosen
    ''' destination.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""

            instellingen.WriteFile(gebruiker)
            quitingApplication = True
            QuitApplication()

        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Enables the selection controls through SetControls and returns True; if an exception reaches
    ''' this handler it is reported and False is returned, and callers then abort.
    ''' </summary>
    Private Function Controles(showMessage As Boolean) As Boolean
        Try
            Fase = 0
            ErBnaam = ""

            SetControls(True)

            Return True
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - Controles"
            ErPres()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Main ZIP or copy action: it requires a selection, optionally collects a password, asks for
    ''' the destination and dispatches to ActieIsKopieren or ActieIsZippen.
    ''' </summary>
    Private Sub cmd_ZipSelectie_Click(sender As System.Object, e As System.EventArgs) Handles cmd_ZipSelectie.Click
        Try
            Fase = 3
            Dim wwPdd As String = ""
            Dim wwPdd2 As String = ""

            If Me.lst_WerkGevers.SelectedItems.Count = 0 Then

                Fase = 5
                MessageBox.Show("Selecteer eerst administraties" & Environment.NewLine & "Klik op een administratie om deze te kiezen" & Environment.NewLine & "Ctrl-Klik om er een willekeurige andere administratie bij te kiezen." & Environment.NewLine & "Shift-Klik om een groep te kiezen.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.lst_WerkGevers.Focus()
                Exit Sub
            End If

            Fase = 3

            Fase = 4
            ' The password is asked twice and both answers must match. An empty answer, which
            ' InputBox also returns on Cancel, ends the action without zipping.
            If chk_Ww.Checked Then
                MessBody = "Geef uw wachtwoord (zonder spaties)  "
                MessKop = "Zip met wachtwoord"
                Dim zi As String = ""
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop, zi)
                If InpBoxAntw = "" Then
                    Exit Sub
                Else
                    wwPdd = InpBoxAntw
                End If

                ' wwPdd2 is still empty at this point, so the confirmation prompt is always shown.
                If wwPdd2 = "" Then
                    MessBody = "Herhaal wachtwoord "
                    MessKop = "Zip met wachtwoord"

                    InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault)
                    If InpBoxAntw = "" Then
                        Exit Sub
                    Else
                        wwPdd2 = InpBoxAntw
                    End If
                End If

                ' Only identical entries continue; for example "abc" and "abc " differ, so the
                ' action stops with an error message.
                If wwPdd = wwPdd2 Then
                Else
                    MessageBox.Show("Wachtwoorden zijn ongelijk.", "Niet gelukt", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If


            Fase = 5
            ' The folder dialog opens at the last used destination.
            Me.fbd_DirBestemming.SelectedPath = Bestemming
            If rdb_Kopieer.Checked Then
                Me.fbd_DirBestemming.Description = "Kies de map waarin de kopie wordt opgeslagen."
            Else
                Me.fbd_DirBestemming.Description = "Kies de map waarin de zip wordt opgeslagen."
            End If

            If Me.fbd_DirBestemming.ShowDialog() = DialogResult.OK Then
                ' SelectedPath has no trailing backslash except at a drive root, so one is added
                ' here because later code appends file names directly to Bestemming.
                Bestemming = Me.fbd_DirBestemming.SelectedPath & "\"
                ' The new destination is stored where the load code will read it next time: in the
                ' user record in multi-user mode, otherwise in the shared settings.
                If instellingen.multiUser = "199959" Then
                    gebruiker.directoryForZip = Bestemming
                Else
                    instellingen.copieerAdres = Bestemming
                End If
                If Not Controles(True) Then
                    Exit Sub
                End If

                Fase = 375
                Dim StrBestemming As String = fbd_DirBestemming.SelectedPath
                ' Ensures one trailing backslash so the path can be compared with Pad, which ends
                ' in one. "C:\Data" becomes "C:\Data\", while "C:\" stays as it is.
                If StrBestemming.Substring(StrBestemming.Length - 1) <> "\" Then
                    StrBestemming = StrBestemming & "\"
                End If

                ' Writing copies or zips into the program's own data folder is refused. The
                ' comparison is an exact, case-sensitive string match.
                If Pad = StrBestemming Then
                    MessageBox.Show("U mag de map van LogiSal zelf niet selecteren. Kies een andere bestemming.", "Niet gelukt", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If rdb_Kopieer.Checked = True Then
                    ActieIsKopieren()
                Else
                    ActieIsZippen(wwPdd)
                End If
            End If

        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - Cmd_Zipselectie_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Wachtwoord "" produces an archive without a password. Helpdesk only adds an extra line to
    ''' the success message.
    ''' </summary>
    Private Sub ActieIsZippen(Optional Wachtwoord As String = "", Optional Helpdesk As Boolean = False)

        Try
            Fase = 0
            ErBnaam = ""
            Me.BringToFront()
            Me.Refresh()

            Dim Zipnaam As String
            Dim bandbreedte As Boolean

            Dim Antwookzip As String = "Uw opdracht is gedaan."
            ' Cleared here so that a failure from an earlier run cannot hide this run's success
            ' message.
            zipMislukt = False

            Fase = 2
            ' TDi is the last two characters of the timestamp, which are the seconds. At 14:03:27
            ' the staging folder becomes Pad & "TeZippenMap27".
            Dim SS As String = Date.Now.ToString("yyyy/MM/dd HH:mm:ss")
            Dim TDi As String = SS.Substring(SS.Length - 2)

            TijdelijkeMap = Pad & "TeZippenMap" & TDi

            ' 01 Welke administraties worden gezipt
            Fase = 3
            ' Two or more selected administrations go into one shared zip. Exactly one takes the
            ' single-archive path; callers already stop when nothing is selected.
            If Me.lst_WerkGevers.SelectedItems.Count > 1 Then
                ' meer dan 1 dus een zip aanmaken
                Fase = 14
                bandbreedte = False ' geen meertrapsaanpak, loopt via c1zip
            Else
                Fase = 21
                bandbreedte = True ' meertrapsaanpak voor een enkele administratie
            End If

            Me.Cursor = Cursors.WaitCursor


            ' 15 Doe iets met progressbar
            pb.Minimum = 1
            pb.Value = 1
            pb.Step = 1
            pb.Visible = True

            ' Lijst met administraties vullen
            Fase = 30
            ' Holds the numbers of the selected items in SelectedItems order; the single-archive
            ' path reads it by index.
            Dim AdministratieLijst As New List(Of objListWerkGever)
            GetDirectories(AdministratieLijst, False)

            ' 41 Welke administratie wordt gezipt
            Fase = 41
            If bandbreedte = True Then
                ' ALLEEN voor een enkele administratie maar wel een aantal stappen
                Fase = 51

                Dim ZipAdm As String = ""
                ' With the one selection this path handles, Maximum is 1 - 1 + 5 = 5, starting
                ' from the value 1 set above.
                pb.Maximum = Me.lst_WerkGevers.SelectedItems.Count - 1 + 5
                pb.PerformStep()
                Me.Refresh()
                Dim Teller As Integer = 0

                ' In de lijstbox 
                For i As Integer = 0 To Me.lst_WerkGevers.SelectedItems.Count - 1
                    ' Een zipbestand moet worden gemaakt
                    Fase = 53
                    ' ErBnaam is updated at each step so that an error report names the
                    ' administration, then the zip name, then the source and target.
                    ErBnaam = AdministratieLijst(i).nummer
                    ' Hour and minute are each padded to two digits, so 9:05 gives "0905" and
                    ' 10:05 gives "1005".
                    Zipnaam = Bestemming & "LogiSal" & ditJaar.ToString & "_" & AdministratieLijst(i).nummer & "_" & Date.Now.ToShortDateString.Replace("/", "-") & "_" & TimeOfDay.Hour.ToString("00") & TimeOfDay.Minute.ToString("00") & ".zip"
                    Fase = 54
                    ErBnaam = Zipnaam

                    ZipAdm = Zipnaam

                    Fase = 55
                    ErBnaam = Pad & AdministratieLijst(i).nummer & " naar " & Zipnaam


                    ' Er wordt een zipbestand aangemaakt
                    Teller += 1
                    ' DoeC1Zip1 stages and archives the selected administrations, with the
                    ' password if one was given.
                    DoeC1Zip1(Zipnaam, Pad & AdministratieLijst(i).nummer, Wachtwoord)

                    pb.PerformStep()
                    Me.Refresh()
                    Me.Refresh()
                    ' Blocks the UI thread for one second after each archive.
                    Threading.Thread.Sleep(1000)


                Next
                Fase = 57
                Me.Cursor = Cursors.Default

                ' 32 Einde zipbestand aanmaken
                pb.Value = pb.Maximum
                Me.Refresh()

                ' Only when exactly one archive was made does the message name its path; otherwise
                ' the generic text from above is shown.
                If Teller = 1 Then
                    If rdb_Zip.Checked = True Then
                        Antwookzip = "Gezipt: " & ZipAdm
                        If Helpdesk Then
                            Antwookzip &= Environment.NewLine
                            Antwookzip &= "Met wachtwoord dat alleen Renvofen kent."
                        End If
                    Else
                        Antwookzip = "Gekopieerd: " & ZipAdm
                    End If
                End If

            Else
                ' 12 Een zip met meerdere administraties
                Fase = 61
                ' Combined zip name, for example Bestemming & "LogiSaldd" & date & "-0905.zip";
                ' the slashes of the short date are replaced by dashes so they do not act as
                ' folder separators.
                Zipnaam = Bestemming & "LogiSaldd" & Date.Now.ToShortDateString.Replace("/", "-") & "-" & TimeOfDay.Hour.ToString("00") & TimeOfDay.Minute.ToString("00") & ".zip"
                ErBnaam = Zipnaam

                Fase = 63
                ' DoeC1ZipVeel sets its own progress-bar maximum and steps through the bar while
                ' staging.
                DoeC1ZipVeel(Zipnaam, Pad, Wachtwoord)

                Me.Cursor = Cursors.Default

                pb.Value = pb.Maximum

                Fase = 69
            End If

            Me.BringToFront()
            Me.Refresh()
            ' zipMislukt is set by either zip routine when adding files fails; in that case the
            ' routine has already shown its own error.
            If Not zipMislukt Then
                MessageBox.Show(Antwookzip, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            pb.Visible = False

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - cmd_ActieIsZippen"
            ErPres()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Copies each selected administration's files into TijdelijkeMap\nnn, builds the archive from
    ''' those copies in one C1Zip batch, then deletes the staging folder. Errors while adding files
    ''' are shown here and mark zipMislukt.
    ''' </summary>
    Private Sub DoeC1Zip1(Zipnaam As String, Map As String, Optional wachtwoord As String = "")

        Try
            ' Deze routine zipt een aantal directories tot een zipbestand
            Fase = 301
            ErBnaam = ""

            Fase = 302
            ' Creates the staging folder under Pad; its name carries the seconds value chosen in
            ' ActieIsZippen.
            MkDir(TijdelijkeMap)
            For Each Administratie As String In Me.lst_WerkGevers.SelectedItems
                ' 303 De administratienummer bepalen
                Fase = 303
                ' List items are built as number, space, name, so the first three characters are
                ' the folder name under Pad.
                Dim nr As String = Administratie.Substring(0, 3)

                ErBnaam = nr

                ' Als de directory nog niet bestaat, moet die worden aangemaakt
                Fase = 305
                If Not IO.Directory.Exists(TijdelijkeMap & "\" & nr) Then
                    Fase = 306
                    IO.Directory.CreateDirectory(TijdelijkeMap & "\" & nr)
                End If

                ' Kopieer alle bestanden van een administratie naar een tijdelijke map (om de lastige structuur van een zipbestand heen te gaan)
                Fase = 307
                ' EnumerateFiles lists only the top-level files of the administration folder, so
                ' subfolders are not staged.
                For Each cBestand As String In Directory.EnumerateFiles(Pad & nr)
                    ' 308 Bestanden kopiëeren naar een tijdelijke map
                    Fase = 308
                    ' Cutting Pad.Length + 4 characters removes Pad plus "nnn\". With Pad
                    ' "C:\Data\", the file "C:\Data\001\a.dat" becomes "a.dat". Existing copies
                    ' are overwritten.
                    File.Copy(cBestand, TijdelijkeMap & "\" & nr & "\" & cBestand.Substring(Pad.Length + 4), True)
                Next
            Next

            ' 320 Doorrekenen via c1ziplibrary
            Fase = 320
            Dim CCC As C1.C1Zip.C1ZipFile = New C1ZipFile
            CCC.Create(Zipnaam)

            ' 321    Wachtwoord geven
            Fase = 321
            ' A password made only of spaces counts as none; otherwise the trimmed text is used.
            If wachtwoord.Trim <> "" Then
                Fase = 322
                CCC.Password = wachtwoord.Trim
            Else
                Fase = 323
                CCC.Password = Nothing
            End If

            ' 324   Tijdelijke bestanden toevoegen
            Fase = 324
            Fase = 326
            ' In batch mode entries are collected and the archive is written out when CloseBatch
            ' is called.
            CCC.OpenBatch()

            Try

                For Each ZMap As String In Me.lst_WerkGevers.SelectedItems

                    ' 303 De administratienummer bepalen
                    Fase = 303
                    Dim nr1 As String = ZMap.Substring(0, 3)

                    ErBnaam = TijdelijkeMap & "\" & nr1

                    ' 325   Loop dateinamen vullen
                    For Each CurrentFile As String In Directory.GetFiles(TijdelijkeMap & "\" & nr1)
                        ' Ervoor zorgen dat bij een melding i.v.m. foutieve pathname het goede bestand wordt gemeld. 
                        ErBnaam = CurrentFile

                        ' The second argument keeps one folder level of the path, so each entry is
                        ' stored as nnn\file and administrations stay apart inside the zip.
                        CCC.Entries.Add(CurrentFile, 1)
                    Next


                Next

                ' 520 Afronden zipbatch
                Fase = 520
                CCC.CloseBatch()
            Catch ex As Exception
                ' The message names the file being added when the error occurred, because ErBnaam
                ' is set to it before each Add.
                MessageBox.Show("Er is een fout opgetreden. " & ErBnaam & ".   " & Err().Description)
                zipMislukt = True
            Finally

                CCC.CloseBatch()

            End Try

            Fase = 327
            Me.Refresh()
            ' Waits two seconds before the staging folder is removed.
            Threading.Thread.Sleep(2000)

            Me.Refresh()

            Try
                Fase = 326
                ' Failing to delete the staging folder is ignored, so a leftover folder does not
                ' turn a finished zip into an error.
                Directory.Delete(TijdelijkeMap, True)
            Catch errbin As Exception
            End Try

            Fase = 399

        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - DoeC1Zip1"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Stages all selected administrations into TijdelijkeMap and adds that whole folder to one
    ''' archive. If adding fails, the partial zip is deleted and zipMislukt is set.
    ''' </summary>
    Private Sub DoeC1ZipVeel(Zipnaam As String, Map As String, Optional wachtwoord As String = "")

        Try
            ' Deze routine zipt een aantal directories tot een zipbestand
            Fase = 401
            ErBnaam = ""

            Fase = 402
            Dim TotAantalAdministraties As Integer = 0

            ' Counts the selection to size the progress bar: three administrations give a maximum
            ' of 3 + 6 = 9.
            For Each Array As String In Me.lst_WerkGevers.SelectedItems
                TotAantalAdministraties += 1
            Next
            pb.Maximum = TotAantalAdministraties + 6
            Me.Refresh()

            Fase = 404
            MkDir(TijdelijkeMap)
            For Each folder As String In Me.lst_WerkGevers.SelectedItems
                ' 303 De administratienummer bepalen
                Fase = 406
                Dim nr As String = folder.Substring(0, 3)

                ErBnaam = nr

                ' Als de directory nog niet bestaat, moet die worden aangemaakt
                Fase = 407
                If Not IO.Directory.Exists(TijdelijkeMap & "\" & nr) Then
                    Fase = 408
                    IO.Directory.CreateDirectory(TijdelijkeMap & "\" & nr)
                End If
                'Kopieer alle bestanden van een administratie naar een tijdelijke map (om de lastige structuur van een zipbestand heen te gaan)
                Fase = 410
                For Each cBestand As String In Directory.EnumerateFiles(Pad & nr)
                    ' Bestanden kopiëeren naar een tijdelijke map
                    IO.File.Copy(cBestand, TijdelijkeMap & "\" & nr & "\" & cBestand.Substring(Pad.Length + 4), True)
                Next
                Fase = 411
                ' The bar advances by one step per staged administration.
                pb.PerformStep()
                Me.Refresh()

            Next

            ' Doorrekenen via c1ziplibrary
            Fase = 420
            Dim CCC As C1.C1Zip.C1ZipFile = New C1ZipFile
            CCC.Create(Zipnaam)

            ' 101   Wachtwoord geven
            Fase = 422
            If wachtwoord.Trim <> "" Then
                CCC.Password = wachtwoord.Trim
            Else
                CCC.Password = Nothing
            End If

            ' 102   Tijdelijke bestanden toevoegen
            Fase = 424
            pb.PerformStep()
            Me.Refresh()
            Fase = 425
            System.Threading.Thread.Sleep(2000)

            Dim probleem As Boolean = False
            Try
                ' Adds every file under the staging folder, including the per-administration
                ' subfolders, because the recursive flag is True.
                CCC.Entries.AddFolder(TijdelijkeMap, "*.*", True)
            Catch ex As Exception
                MessageBox.Show("Er is een fout opgetreden. De zip kan corrupt zijn of er is een probleem op de schijf. U kunt het nog eens proberen of met een ander zip-programma.", "LogiZip", MessageBoxButtons.OK, MessageBoxIcon.Error)
                probleem = True
                zipMislukt = True
                Err.Clear()
            End Try

            ' A zip that failed part-way is removed; an error while deleting it is ignored.
            If probleem Then
                Try
                    System.IO.File.Delete(Zipnaam)
                Catch ex As Exception

                End Try
            End If

            Fase = 425
            System.Threading.Thread.Sleep(2000)

            Fase = 426
            pb.PerformStep()
            Me.Refresh()

            Try
                Fase = 427
                ' Staging cleanup; a failure here is swallowed, as in DoeC1Zip1.
                Directory.Delete(TijdelijkeMap, True)
            Catch errbin As Exception
            End Try
            Fase = 499

        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - DoeC1ZipVeel"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Restore menu: the user enters 1 for a plain copy or 2 for a zipped one, and the matching
    ''' restore form is opened while this form is hidden.
    ''' </summary>
    Private Sub cmd_TerugCopieren_Click(sender As System.Object, e As System.EventArgs) Handles cmd_TerugCopieren.Click
        Dim myInputBox As New SelnoDor.InputBox()
        Dim zit As String
        Dim myResult As String = ""
        Try
            Fase = 0
            ErBnaam = ""
            zit = "Maak uw keuze:" & Environment.NewLine & Environment.NewLine &
                    "1 - Niet gezipte administraties terugzetten" & Environment.NewLine &
                    "2 - Gezipte administraties terugzetten"

            myInputBox.OnlyNumbers = True
            ' The prompt repeats until the answer is exactly "1" or "2"; Cancel ends the handler
            ' without hiding this form.
            Do Until myResult = "1" Or myResult = "2"
                If myInputBox.ShowDialog("Administraties terugzetten", zit, "1", myResult, False, 0, 0) = DialogResult.Cancel Then
                    Exit Sub
                End If
            Loop

            Me.Visible = False

            If myResult = "1" Then
                Dim nGet As New frm_CopierenTerug

                nGet.Show()
            Else
                Dim nGet As New frm_Unzip

                nGet.Show()
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - cmd_TerugCopieren_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Each time the list gets focus, type-ahead starts over with an empty digit buffer.
    ''' </summary>
    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As System.EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            searchFor = ""
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - lst_WerkGevers_GotFocus"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Navigation keys turn the number search off so that KeyUp does not jump back to the typed
    ''' number; any other key turns it back on.
    ''' </summary>
    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Up Or
                e.KeyCode = Keys.Down Or
                e.KeyCode = Keys.Left Or
                e.KeyCode = Keys.Right Or
                e.KeyCode = Keys.PageDown Or
                e.KeyCode = Keys.PageUp Or
                e.KeyCode = Keys.Home Or
                e.KeyCode = Keys.End Then
                useSearch = False

            Else
                useSearch = True

            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - lst_WerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Digits are added to the search buffer. Marking them handled stops the list box's own
    ''' first-character search.
    ''' </summary>
    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then

                searchFor &= e.KeyChar
                e.Handled = True

            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - lst_WerkGevers_KeyPress"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' After three or more digits with search active, the selection is cleared and the item
    ''' matching the typed number is selected. For example, typing 0, 0, 7 looks for "007".
    ''' </summary>
    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            If searchFor.Length >= 3 And useSearch = True Then
                lst_WerkGevers.SelectedIndex = -1
                GeneralFunctions.SelectItem(lst_WerkGevers, searchFor, 3)
            End If

        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - lst_WerkGevers_KeyUp"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Any change of selection enables the action button again after an invert left it disabled.
    ''' </summary>
    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Try
            Fase = 0
            ErBnaam = ""
            cmd_ZipSelectie.Enabled = True
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds to the list it is given without clearing it. Each entry gets only nummer, taken from
    ''' the first three characters of the item text.
    ''' </summary>
    Private Sub GetDirectories(ByRef listAdministraties As List(Of objListWerkGever), alleAdministraties As Boolean)
        ' put all selected administrations in a list including nummer
        ' or all directories if requested

        Try
            Fase = 0
            ErBnaam = ""
            If alleAdministraties Then
                For i As Integer = 0 To lst_WerkGevers.Items.Count - 1
                    Dim admin As New objListWerkGever

                    admin.nummer = lst_WerkGevers.Items(i).ToString.Substring(0, 3)

                    listAdministraties.Add(admin)

                Next
            Else
                For Each Admin As String In Me.lst_WerkGevers.SelectedItems
                    Dim AdministratieMap As New objListWerkGever
                    AdministratieMap.nummer = Admin.Substring(0, 3)
                    listAdministraties.Add(AdministratieMap)
                Next
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - GetDirectories"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a zip with System.IO.Compression instead of C1Zip. Files are staged in Pad &amp;
    ''' "temp" &amp; login name, zipped into Pad, and the zip is copied to fileName. Returns False
    ''' when the user does not overwrite an existing file or when an error occurs.
    ''' </summary>
    Private Function CreateZipFile(listAdministaties As List(Of objListWerkGever), fileName As String) As Boolean
        'Create a new combined zip file. When a file already exists, ask the user to overwrite or not

        Dim mapNaam As String = Pad & "temp" & gebruiker.loginNaam & "\"
        Try
            Fase = 0
            ErBnaam = ""

            ' create new temp-map mapNaam
            If File.Exists(fileName) Then
                ' Only Yes deletes the existing file; No and Cancel both return False without any
                ' changes.
                If MessageBox.Show("Er bestaat al een zip-bestand met deze naam. Wilt u dit bestand overschrijven?", applicationTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information) = DialogResult.Yes Then
                    File.Delete(fileName)
                Else
                    Return False
                End If
            End If

            Directory.CreateDirectory(mapNaam)

            For Each admin As objListWerkGever In listAdministaties

                Directory.CreateDirectory(mapNaam & admin.nummer)

                For Each currentFile As String In Directory.EnumerateFiles(Pad & admin.nummer)
                    ' Bestanden kopiëeren naar een tijdelijke map
                    File.Copy(currentFile, mapNaam & admin.nummer & "\" & currentFile.Substring(Pad.Length + 4), True)
                Next

            Next

            ' The zip is first written into Pad under the bare file name, for example "x.zip" for
            ' "D:\Back\x.zip", and then copied to the destination.
            ZipFile.CreateFromDirectory(mapNaam, Pad & fileName.Substring(fileName.LastIndexOf("\") + 1))
            File.Copy(Pad & fileName.Substring(fileName.LastIndexOf("\") + 1), fileName)

            My.Computer.FileSystem.DeleteDirectory(mapNaam, FileIO.UIOption.OnlyErrorDialogs,
                FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.ThrowException)

            File.Delete(Pad & fileName.Substring(fileName.LastIndexOf("\") + 1))

            Return True
        Catch ex As Exception
            ' On error the staging folder and the intermediate zip in Pad are removed before the
            ' error is reported.
            If Directory.Exists(mapNaam) Then
                My.Computer.FileSystem.DeleteDirectory(mapNaam, FileIO.UIOption.OnlyErrorDialogs,
                    FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.ThrowException)
                File.Delete(Pad & fileName.Substring(fileName.LastIndexOf("\") + 1))
            End If
            ErModule = "LogiZip - frm_Copieren - CreateZipFile"
            ErPres()
            Return False

        End Try
    End Function


    ''' <summary>
    ''' Predicate for list searches. It is True when administratieNummer occurs anywhere in nummer,
    ''' so "01" matches both "001" and "010".
    ''' </summary>
    Private Function FindAdministratie(administratie As objListWerkGever) As Boolean

        Try
            Fase = 0
            ErBnaam = ""
            If administratie.nummer.IndexOf(administratieNummer) <> -1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - FindAdministratie"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the unzip form and hides this one.
    ''' </summary>
    Private Sub cmd_Unzip_Click(sender As System.Object, e As System.EventArgs)
        Try
            Fase = 0
            ErBnaam = ""
            Dim NGet As New frm_Unzip

            NGet.Show()
            Me.Visible = False

        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - cmd_Unzip_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the list box from ReadFile, sorted by number or by name depending on the radio
    ''' button, and selects the last opened administration.
    ''' </summary>
    Private Sub FillListWerkgevers()
        Dim objList As New objListWerkGever
        Dim Teller As Integer
        Dim nu As Integer
        Try
            Fase = 0
            ErBnaam = ""
            lst_WerkGevers.Items.Clear()
            ' When ReadFile returns Nothing, an empty list is used so that the loop below simply
            ' adds no items.
            listWerkGevers = If(objList.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
            objList.Sorteer(listWerkGevers, rdb_WerkGeverNummer.Checked)

            For Each Werkgever As objListWerkGever In listWerkGevers
                Teller += 1
                lst_WerkGevers.Items.Add(Werkgever.nummer & " " & Werkgever.naam)
                ' nu becomes the zero-based position of the last opened administration; if it is
                ' third in the list, Teller is 3 and nu is 2. If there is no match, nu stays 0 and
                ' the first item is selected.
                If Werkgever.nummer = instellingen.werkGeverLaatstGeopend Then
                    nu = Teller - 1
                End If
            Next

            If lst_WerkGevers.Items.Count > 0 Then
                lst_WerkGevers.SelectedIndex = nu
            End If

        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Only the number button is wired. Because the two buttons are exclusive, choosing either one
    ''' raises this handler; the list is refilled and the order is stored for WriteFile.
    ''' </summary>
    Private Sub rdb_WerkGeverNummer_CheckedChanged(sender As Object, e As System.EventArgs) Handles rdb_WerkGeverNummer.CheckedChanged
        ' Als de volgorde van de werkgevers wordt veranderd

        Try
            Fase = 0
            ErBnaam = ""
            FillListWerkgevers()
            If rdb_WerkGeverNummer.Checked = True Then
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - rdb_WerkGeverNummer_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Inverts the selection: each selected item is deselected and each unselected item is
    ''' selected. Items are matched by their text.
    ''' </summary>
    Private Sub cmd_SelectieSwitch_Click(sender As System.Object, e As System.EventArgs) Handles cmd_SelectieSwitch.Click
        Dim werdGeselecteerd As Boolean = False
        Try
            Fase = 0
            ErBnaam = ""
            For YY As Integer = 0 To Me.lst_WerkGevers.Items.Count - 1
                For XX As Integer = 0 To Me.lst_WerkGevers.SelectedItems.Count - 1
                    If Me.lst_WerkGevers.SelectedItems(XX).ToString = Me.lst_WerkGevers.Items(YY).ToString Then
                        Me.lst_WerkGevers.SetSelected(YY, False)
                        werdGeselecteerd = True
                        Exit For
                    End If
                Next
                ' No selected item had this text, so the item is selected; the flag is reset for
                ' the next item.
                If werdGeselecteerd = False Then
                    Me.lst_WerkGevers.SetSelected(YY, True)
                End If
                werdGeselecteerd = False
            Next

            ' Inverting can leave nothing selected, for example when every item was selected
            ' before, so the button is disabled in that case.
            If Me.lst_WerkGevers.SelectedItems.Count = 0 Then
                cmd_ZipSelectie.Enabled = False
            Else
                cmd_ZipSelectie.Enabled = True
            End If

        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - cmd_SelectieSwitch_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the .fix and .kop files from the root of Pad to the root of Bestemming, then each
    ''' selected administration's top-level files to Bestemming\nnn, overwriting existing files.
    ''' </summary>
    Private Sub ActieIsKopieren()
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim CaD As String  ' current administratie directory 

            ' Substring(Pad.Length) keeps the part of each path after Pad, so the file lands at
            ' the same relative place under Bestemming.
            Dim Admins As IEnumerable(Of String) = GeneralFunctions.GetFiles(Pad, "*.fix")
            For Each VariantFile As String In Admins
                ' De adm.fix uit de root kopieeren naar de bestemming bijv.C:\LogiZip\logisaldata\adm.fix
                File.Copy(VariantFile, Bestemming & VariantFile.Substring(Pad.Length), True)
            Next

            'Het adm.kop bestand bewaren in de root van bestemming
            Dim werkGevers As IEnumerable(Of String) = GeneralFunctions.GetFiles(Pad, "*.kop")
            For Each VariantFile As String In werkGevers
                ' De adm.kop uit de root kopieeren naar de bestemming bijv.C:\LogiZip\logisaldata\adm.kop
                File.Copy(VariantFile, Bestemming & VariantFile.Substring(Pad.Length), True)
            Next


            ' Alle administraties kopieren als er administraties zijn geselecteerd
            For Each Admin As String In Me.lst_WerkGevers.SelectedItems
                ' The first three characters of the item text are the administration folder name.
                CaD = Admin.Substring(0, 3)
                ' Schijf en pad van bestemming
                ' dan naar bijvoorbeeld D\LogiZip\logisaldata\001

                If Not Directory.Exists(Bestemming & CaD) Then
                    Directory.CreateDirectory(Bestemming & CaD)
                End If

                For Each cBestand As String In Directory.EnumerateFiles(Pad & CaD)
                    ' Pad.Length + 4 skips Pad and "nnn\", leaving the bare file name.
                    File.Copy(cBestand, Bestemming & CaD & "\" & cBestand.Substring(Pad.Length + 4), True)
                Next cBestand
            Next
            MessageBox.Show("Geselecteerde administraties zijn gekopieerd", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ErModule = "LogiZip - frm_Copieren - Sub ActieIsKopieren"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' False clears every selection and disables the list, its buttons and the group. True enables
    ''' them again but does not restore the selection.
    ''' </summary>
    Private Sub SetControls(controlStatus As Boolean)
        Try
            Fase = 0
            ErBnaam = ""

            If controlStatus = False Then

                For xx As Integer = 0 To lst_WerkGevers.Items.Count - 1
                    lst_WerkGevers.SetSelected(xx, False)
                Next

                cmd_ZipSelectie.Enabled = False
                lst_WerkGevers.Enabled = False
                cmd_SelectieSwitch.Enabled = False

                grp_Werkgevers.Enabled = False
            Else

                lst_WerkGevers.Enabled = True
                cmd_ZipSelectie.Enabled = True
                cmd_SelectieSwitch.Enabled = True
                grp_Werkgevers.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - SetControls"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every PDF in the one selected administration's folder and reports how many were
    ''' removed. Any error shows a general message instead of going through ErPres.
    ''' </summary>
    Private Sub BtnRemovePDF_Click(sender As System.Object, e As System.EventArgs) Handles BtnRemovePDF.Click
        Try
            If Me.lst_WerkGevers.SelectedItems.Count = 1 Then

                ' Names are stored from index 1, so tt is both the count and the last index used.
                Dim lijst(10000) As String
                ' In de listbox
                Dim TmsPth As String = Pad & Me.lst_WerkGevers.Text.Substring(0, 3)
                Dim di As New IO.DirectoryInfo(TmsPth)
                Dim diar1 As IO.FileInfo() = GeneralFunctions.GetFiles(di, "*.pdf")
                Dim dra As IO.FileInfo
                Dim tt As Integer
                For Each dra In diar1
                    tt += 1
                    lijst(tt) = dra.Name
                Next

                If tt > 0 Then
                    For xX As Integer = 1 To tt
                        ErBnaam = TmsPth & "\" & lijst(xX)
                        Kill(TmsPth & "\" & lijst(xX))
                    Next
                End If
                MessKop = "LogiSal Pdf verwijderen"
                MessBody = "Er zijn " & tt.ToString & " PDF bestanden verwijderd."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Fase = 5
                MessageBox.Show("Selecteer eerst 1 administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.lst_WerkGevers.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - BtnRemovePDF_Click"

            MessKop = "LogiSal Fout"

            MessBody = "Fout in verwijderen pdf bestanden. U kunt wel doorwerken"
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Err.Clear()
        End Try
    End Sub
    Private Sub txt_Bestemming_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub rdb_Zip_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_Zip.CheckedChanged
        ZipOfKopieer()
    End Sub

    Private Sub rdb_Kopieer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_Kopieer.CheckedChanged
        ZipOfKopieer()
    End Sub
    ''' <summary>
    ''' The ampersand makes the next letter the button's access key, Alt+Z or Alt+K. The password
    ''' option is shown only in zip mode.
    ''' </summary>
    Private Sub ZipOfKopieer()
        Try
            If rdb_Zip.Checked Then
                cmd_ZipSelectie.Text = "&ZIP"
                chk_Ww.Visible = True
            Else
                cmd_ZipSelectie.Text = "&Kopieer"
                chk_Ww.Visible = False
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - ZipOfKopieer"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the ZIP button, but with no password prompt: zipping uses a fixed password, and
    ''' Helpdesk True adds a line to the success message.
    ''' </summary>
    Private Sub btnZipHelpdesk_Click(sender As Object, e As EventArgs) Handles btnZipHelpdesk.Click
        Try
            Fase = 130
            If Me.lst_WerkGevers.SelectedItems.Count = 0 Then

                Fase = 104
                MessageBox.Show("Selecteer eerst administraties" & Environment.NewLine & "Klik op een administratie om deze te kiezen" & Environment.NewLine & "Ctrl-Klik om er een willekeurige andere administratie bij te kiezen." & Environment.NewLine & "Shift-Klik om een groep te kiezen.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.lst_WerkGevers.Focus()
                Exit Sub
            End If

            Fase = 105
            Me.fbd_DirBestemming.SelectedPath = Bestemming
            If rdb_Kopieer.Checked Then
                Me.fbd_DirBestemming.Description = "Kies de map waarin de kopie wordt opgeslagen."
            Else
                Me.fbd_DirBestemming.Description = "Kies de map waarin de zip wordt opgeslagen."
            End If

            If Me.fbd_DirBestemming.ShowDialog() = DialogResult.OK Then
                Bestemming = Me.fbd_DirBestemming.SelectedPath & "\"
                If instellingen.multiUser = "199959" Then
                    gebruiker.directoryForZip = Bestemming
                Else
                    instellingen.copieerAdres = Bestemming
                End If
                If Not Controles(True) Then
                    Exit Sub
                End If

                Fase = 375
                Dim StrBestemming As String = fbd_DirBestemming.SelectedPath
                If StrBestemming.Substring(StrBestemming.Length - 1) <> "\" Then
                    StrBestemming = StrBestemming & "\"
                End If

                If Pad = StrBestemming Then
                    MessageBox.Show("U mag de map van LogiSal zelf niet selecteren. Kies een andere bestemming.", "Niet gelukt", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If rdb_Kopieer.Checked Then
                    ActieIsKopieren()
                Else
                    ActieIsZippen("<HELPDESK_ZIP_PASSWORD>", True)
                End If
            End If

        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - btnZipHelpdesk_Click"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Shown fires after Load has filled the list and selected the last opened administration, so
    ''' starting with VanWg runs the helpdesk zip for that selection once the form is visible.
    ''' </summary>
    Private Sub frm_Copieren_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If VanWg Then
                Me.BringToFront()
                Me.Refresh()
                btnZipHelpdesk_Click(sender, e)
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - frmCopierenShown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Selects every item in the list; each SetSelected call raises SelectedIndexChanged, which
    ''' enables the action button.
    ''' </summary>
    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click
        Try
            Fase = 51
            For Tel As Integer = 0 To lst_WerkGevers.Items.Count - 1
                lst_WerkGevers.SetSelected(Tel, True)
            Next
        Catch ex As Exception
            ErModule = "LogiZip - frm_Copieren - btnSelectAll_Click"
            ErPres()
        End Try
    End Sub
End Class
