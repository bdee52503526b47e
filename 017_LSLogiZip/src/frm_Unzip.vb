' Restores chosen administrations, each identified by the first three characters of its zip entry
' names, from a zip archive into the folder in GeneralFunctions.Pad. On load the source folder is
' taken from the user or the settings, and the zip files in it are listed. Picking a zip reads its
' entries with System.IO.Compression to list the administration prefixes. The unzip button then
' extracts the selected ones with C1Zip, logging each step into that same list. Most handlers
' first reset GeneralFunctions.Fase and ErBnaam, then report any exception by setting ErModule and
' calling ErPres.
Imports SelnoDor
Imports C1.C1Zip
Imports System.IO
Imports System.IO.Compression

Public Class frm_Unzip

    ''' <summary>
    ''' Back button: it only resets state and closes the form, and the FormClosed handler below
    ''' makes frm_Copieren visible again.
    ''' </summary>
    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "LogiZip - frm_Unzip - cmd_Terug_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every close, including from cmd_Terug and cmd_Einde; frm_Copieren is shown again
    ''' only when quitingApplication has not been set.
    ''' </summary>
    Private Sub frm_Unzip_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If GeneralFunctions.quitingApplication = False Then
                Application.OpenForms("frm_Copieren").Visible = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "LogiZip - frm_Unzip - frm_Unzip_FormClosed"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' quitingApplication is set before frm_Copieren and the application are closed, so the
    ''' FormClosed handler of this form does not try to show frm_Copieren again; CheckReorg runs
    ''' last.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.quitingApplication = True
            GeneralFunctions.CloseForm("frm_Copieren")
            GeneralFunctions.QuitApplication()
            CheckReorg()
        Catch ex As Exception
            GeneralFunctions.ErModule = "LogiZip - frm_Unzip - cmd_Einde_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_Unzip_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Enter moves focus to the next control by sending a TAB keystroke; F1 and F2 open the
            ' help page.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                'Hier kan een Help link worden meegegeven indien deze beschikbaar is 
                Help.ShowHelp(Me, "https://support.example/kennisbank/", "kopieren-logisal")
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "LogiZip - frm_Unzip - frm_Unzip_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The source folder is the user's directoryForZip when multiUser has the one value tested
    ''' below, otherwise the shared copieerAdres setting; a folder that no longer exists leaves the
    ''' field empty, and then no zip files are listed.
    ''' </summary>
    Private Sub frm_Unzip_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Dim tekst As String = "Bestaande mappen worden NIET overschreven omdat dan mogelijk ongewenste vermenging ontstaat."
            lbl_FormTitle.Text = tekst
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                If Directory.Exists(GeneralFunctions.gebruiker.directoryForZip) Then
                    txt_Bron.Text = GeneralFunctions.gebruiker.directoryForZip
                Else
                    txt_Bron.Text = ""
                End If
            Else
                If Directory.Exists(GeneralFunctions.instellingen.copieerAdres) Then
                    txt_Bron.Text = GeneralFunctions.instellingen.copieerAdres
                Else
                    txt_Bron.Text = ""
                End If
            End If
            ' The destination shown is GeneralFunctions.Pad, the same root that DoeC1Unzip
            ' extracts into.
            txt_Bestemming.Text = GeneralFunctions.Pad
            If txt_Bron.Text.Trim.Length <> 0 Then
                GetBestanden()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "LogiZip - frm_Unzip - frm_Unzip_Load"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the zip files of the source folder; the old administration list is cleared too because
    ''' it belonged to the previously selected zip.
    ''' </summary>
    Private Sub GetBestanden()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            lst_ZipBestanden.Items.Clear()
            lst_Administraties.Items.Clear()

            GeneralFunctions.Fase = 20
            Dim bestandsNaam As String
            ' GetFiles yields full paths, but only the bare file name is kept, so later code
            ' rebuilds the path as txt_Bron & name and needs txt_Bron to end with a separator.
            Dim bestanden = From bestand As String In GeneralFunctions.GetFiles(txt_Bron.Text, "*.zip") Select bestand
            Dim teller As Integer
            For Each bestandsNaam In bestanden
                files(teller) = Path.GetFileName(bestandsNaam)
                teller += 1
            Next

            ' filesLaatste is the last used index of files: three zip files leave teller at 3 and
            ' filesLaatste at 2, no files give -1 so the loop below adds nothing.
            filesLaatste = teller - 1
            For teller = 0 To filesLaatste
                lst_ZipBestanden.Items.Add(files(teller))
            Next
        Catch ex As Exception
            GeneralFunctions.ErModule = "LogiZip - frm_Unzip - GetBestanden"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The chosen folder gets a trailing backslash because the zip path is built by plain
    ''' concatenation; the folder is saved back to the user or the settings by the same multiUser
    ''' rule as at load.
    ''' </summary>
    Private Sub cmd_Dir_Click(sender As Object, e As EventArgs) Handles cmd_Dir.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            fbd_GetBron.Description = "Selecteer de map waar de zip staat."
            If fbd_GetBron.ShowDialog() = DialogResult.OK Then
                txt_Bron.Text = fbd_GetBron.SelectedPath & "\"
                GetBestanden()
                If GeneralFunctions.instellingen.multiUser = "199959" Then
                    GeneralFunctions.gebruiker.directoryForZip = txt_Bron.Text
                Else
                    GeneralFunctions.instellingen.copieerAdres = txt_Bron.Text
                End If
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "LogiZip - frm_CopierenTerug - cmd_Dir_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Selecting a zip lists its administrations and only then enables the unzip button.
    ''' </summary>
    Private Sub lst_ZipBestanden_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_ZipBestanden.SelectedIndexChanged
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            GetAdministraties()
            cmd_Unzip.Enabled = True
        Catch ex As Exception
            GeneralFunctions.ErModule = "LogiZip - frm_CopierenTerug - lst_ZipBestanden_SelectedIndexChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds an entry's first three characters whenever they differ from the previous entry's, so
    ''' only consecutive repeats are merged: entries 001/a, 001/b, 002/c give the items 001 and 002.
    ''' </summary>
    Private Sub GetAdministraties()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Dim vorigeAdministratie As String = ""
            lst_Administraties.Items.Clear()
            Using archive As ZipArchive = ZipFile.OpenRead(txt_Bron.Text & lst_ZipBestanden.SelectedItem.ToString)
                For Each entry As ZipArchiveEntry In archive.Entries
                    If entry.FullName.Substring(0, 3) <> vorigeAdministratie Then
                        vorigeAdministratie = entry.FullName.Substring(0, 3)
                        lst_Administraties.Items.Add(vorigeAdministratie)
                    End If
                Next
            End Using
        Catch ex As Exception
            GeneralFunctions.ErModule = "LogiZip - frm_CopierenTerug - GetAdministraties"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' At least one administration must be selected; the wait cursor set here is reset by
    ''' DoeC1Unzip on its exit paths or by the Catch below.
    ''' </summary>
    Private Sub cmd_Unzip_Click(sender As Object, e As EventArgs) Handles cmd_Unzip.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If lst_Administraties.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer (in de rechterkolom) een of meerdere administraties die uitgepakt moeten worden.", "Unzip", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            DoeC1Unzip()
        Catch ex As Exception
            GeneralFunctions.ErModule = "LogiZip - frm_CopierenTerug - cmd_Unzip_Click"
            GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Extracts the selected administrations with C1Zip. After a blank line and a LOG header,
    ''' lst_Administraties doubles as a progress log. The first entry serves to test the password
    ''' and whether the zip suits; then every entry is checked against the selection and against the
    ''' Pad root. Fase is raised step by step so an error report shows how far the work got.
    ''' </summary>
    Private Sub DoeC1Unzip()
        Try
            GeneralFunctions.Fase = 2

            Dim zp As New C1ZipFile
            Dim bestand As C1ZipEntry
            Dim zipBestand As String = txt_Bron.Text & lst_ZipBestanden.SelectedItem.ToString
            Dim zipPad As String

            lst_Administraties.Items.Add("") ' Deze regel is de afsluiting van het vorige overgestapte bestand 
            lst_Administraties.Items.Add("LOG ")

            GeneralFunctions.Fase = 4
            zp.Open(zipBestand)

            GeneralFunctions.Fase = 6
            Dim adOverslaan As String = ""
            Dim adVoorbereid As String = ""

            GeneralFunctions.Fase = 8
            ' Only the first entry is tested for a password; the password set on zp is then used
            ' for the other entries as well.
            bestand = zp.Entries(0)
            ' Onderstaanbd is een test, die zal erin blijven voor beveiligde zip's 

            If bestand.CheckPassword = False Then
                ' Ik gebruik geen whilestatement, omdat dan de boodschap na 3 keer fout ook nog getoond wordt 
                Dim passControl As Boolean = False
                ' Asks repeatedly until the password checks out; an empty answer, which is also
                ' what InputBox returns on Cancel, ends the loop at once.
                Do Until passControl = True
                    GeneralFunctions.Fase = 81
                    MessKop = "Unzip lukt niet"
                    MessBody = "Dit bestand is mogelijk beveiligd met een wachtwoord: Geef het wachtwoord. "
                    InpBoxDefault = ""
                    InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault)
                    If InpBoxAntw = "" Then
                        Exit Do
                    End If
                    GeneralFunctions.Fase = 83
                    zp.Password = InpBoxAntw
                    passControl = bestand.CheckPassword
                Loop
                ' passControl is still False here only when the user gave up by leaving the answer
                ' empty.
                If passControl = False Then
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("Kan het bestand niet openen. Wachtwoord niet correct. ", "LogiSal Unzip", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            'Test van de geschiktheid: 
            GeneralFunctions.Fase = 9
            ' The first three characters must parse as a number from 1 to 999: 001 gives 1 and is
            ' accepted, 000 gives 0 and is refused; non-numeric text throws and ends up in the
            ' Catch below.
            Dim mapnr As Integer = Convert.ToInt32(bestand.FileName.Substring(0, 3))
            If mapnr <= 0 Or mapnr >= 1000 Then
                Me.Cursor = Cursors.Default
                MessageBox.Show("Dit lijkt geen zip met LogiSal mappen en bestanden. ", "LogiSal Unzip", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' ErIsTerugGezet is set only after the password and format checks have passed.
            LogiZipGeneral.ErIsTerugGezet = True
            GeneralFunctions.Fase = 10

            ' adVoorbereid and adOverslaan keep the last prefix that was prepared or declined, so
            ' the delete question is asked once per run of entries with the same prefix rather
            ' than per file.
            For Each bestand In zp.Entries
                GeneralFunctions.Fase = 12
                zipPad = bestand.FileName
                Dim Administratie As String = zipPad.Substring(0, 3)

                Dim doeBestand As Boolean = False
                Dim ZipdeAdmUitpakken As Boolean = False

                GeneralFunctions.Fase = 14

                GeneralFunctions.Fase = 16
                ' An entry takes part only if its prefix equals one of the items selected in the
                ' list.
                For Each admOmzetten In lst_Administraties.SelectedItems
                    If Administratie = CType(admOmzetten, String) Then
                        ZipdeAdmUitpakken = True
                        Exit For
                    End If
                Next
                GeneralFunctions.Fase = 20
                ' The prefix itself must resolve to a folder under Pad before any folder is
                ' deleted or created for it.
                If ZipdeAdmUitpakken = True AndAlso LigtBinnenPad(GeneralFunctions.Pad, Administratie) Then
                    GeneralFunctions.Fase = 24
                    ' Already prepared in this run, so the entry is extracted without asking
                    ' again.
                    If adVoorbereid = Administratie Then
                        doeBestand = True
                    ElseIf adOverslaan = Administratie Then
                        doeBestand = False
                        'Hier zouden andere bestanden van de te overslane administratie uitgesloten moeten worden
                    ElseIf Directory.Exists((GeneralFunctions.Pad & Administratie)) Then
                        ' Het pad staat op Application.pad (de officiele root) en de naam van Administratie. 
                        ' Als het pad in de trant van ...\001\ staat, dan is dat pad nodig wegens de backup 2 jaar terug
                        MessKop = "LogiSal Unzip"
                        MessBody = "Voor deze administratie " & Administratie & " bestaat al een map."
                        MessBody &= Environment.NewLine
                        MessBody &= "Nu wordt eerst de bestaande map verwijderd"
                        MessBody &= Environment.NewLine
                        MessBody &= "en dan de zip teruggezet."
                        MessBody &= Environment.NewLine
                        MessBody &= "Dit voorkomt dat oude bestanden blijven bestaan."
                        MessBody &= Environment.NewLine
                        MessBody &= "Akkoord?"
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If Antw = DialogResult.Yes Then
                            ' The existing folder and all its contents are removed so that no old
                            ' files mix with the restored ones; Refresh and the one-second pause
                            ' let the log line appear before work continues.
                            Directory.Delete(GeneralFunctions.Pad & Administratie, True)
                            lst_Administraties.Items.Add("Map " & Administratie.ToString & " verwijderd.")
                            Me.Refresh()
                            System.Threading.Thread.Sleep(1000)
                            adVoorbereid = Administratie
                            doeBestand = True
                            ' The folder is recreated empty and marked as prepared, so the next
                            ' entries with this prefix skip the question.
                            Directory.CreateDirectory(GeneralFunctions.Pad & Administratie)
                            lst_Administraties.Items.Add("Map " & Administratie.ToString & " gemaakt.")
                            lst_Administraties.Items.Add("Map " & Administratie.ToString & " wordt unzipt. ")
                            Me.Refresh()
                        Else
                            adOverslaan = Administratie
                            doeBestand = False
                            lst_Administraties.Items.Add("Map " & Administratie.ToString & " bestaat al.")
                            lst_Administraties.Items.Add("Terugzetten niet akkoord. ")
                        End If
                        GeneralFunctions.Fase = 30
                    Else
                        GeneralFunctions.Fase = 40
                        ' No folder exists yet, so it is created and extraction starts without
                        ' asking.
                        MkDir(GeneralFunctions.Pad & Administratie)
                        adVoorbereid = Administratie
                        lst_Administraties.Items.Add("Map " & Administratie.ToString & " wordt unzipt. ")
                        doeBestand = True
                    End If
                    GeneralFunctions.Fase = 51
                    If doeBestand Then
                        GeneralFunctions.Fase = 53
                        ' Plain concatenation, so Pad must end with a separator: Pad C:\Data\ with
                        ' entry 001/x.dat gives C:\Data\001/x.dat.
                        Dim uitpakDoel As String = GeneralFunctions.Pad & zipPad
                        Try
                            ' The full entry name is checked as well, so an entry whose path
                            ' climbs out of Pad is logged as skipped instead of being extracted.
                            If LigtBinnenPad(GeneralFunctions.Pad, zipPad) Then
                                bestand.Extract(uitpakDoel)
                            Else
                                lst_Administraties.Items.Add("Bestand " & zipPad & " overgeslagen.")
                            End If
                        Catch
                            MessageBox.Show(Err.Description)
                            lst_Administraties.Items.Add(Err.Description)
                        End Try
                    End If
                End If
            Next
            GeneralFunctions.Fase = 70
            Me.Cursor = Cursors.Default
            ' The cursor is reset before the final message so the user can read the log behind it.
            MessageBox.Show("Controleer het log achter deze melding. Daarna wordt reorganiseren gestart.", "LogiSal Unzip", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GeneralFunctions.Fase = 99
        Catch ex As Exception
            GeneralFunctions.ErModule = "LogiZip - frm_CopierenTerug - DoeC1Unzip"
            GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the base to a full path (an empty base means the current folder) and adds a
    ''' trailing separator so that C:\Data does not match C:\Data2. It then resolves basis &amp;
    ''' relatief and checks that this path starts with the base, ignoring case: C:\Data\ with
    ''' 001\..\..\x gives C:\x and returns False. Any exception, such as invalid path characters,
    ''' also returns False.
    ''' </summary>
    Private Function LigtBinnenPad(basis As String, relatief As String) As Boolean
        Try
            Dim basisVol As String = Path.GetFullPath(If(String.IsNullOrEmpty(basis), ".", basis))
            If Not basisVol.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                basisVol &= Path.DirectorySeparatorChar
            End If
            Dim doelVol As String = Path.GetFullPath(basis & relatief)
            Return doelVol.StartsWith(basisVol, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function


End Class
