Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Net
Imports Microsoft.Win32
Imports System.IO.Compression
Imports System.Collections.ObjectModel

Public Class Form1

    Private Enum UpdateType
        None
        Complete
        Silent
    End Enum

    ''' <summary>
    ''' Entries with these names are skipped when counting and extracting archive entries, so they
    ''' never reach the temporary new-version directory or the application directory; the list is
    ''' also passed to the backup listing.
    ''' </summary>
    Private ReadOnly _excludeFileNames As New List(Of String) From {
            "SilentUpdate.exe",
            "SilentUpdate_version.txt",
            "C1.C1Zip.4.dll"
        }

    ''' <summary>
    ''' Base address of the update server; the zip name is appended after a slash to form the
    ''' download and existence-check addresses.
    ''' </summary>
    Private ReadOnly _downloadUri As String = My.Settings.UpdateAdres
    Private Const _msgboxCaption As String = "Logisal Software Updater"
    ''' <summary>
    ''' Four-digit version string; SetGlobals fills it, and it feeds the registry key name, the zip
    ''' name, the start executable name and the readme address.
    ''' </summary>
    Private _currentVersion As String = ""
    Private _logisalAppName As String = ""
    ''' <summary>
    ''' Application directory read from the registry; GetLogisalAppPath guarantees a trailing
    ''' backslash when non-empty, so file names are appended to it directly.
    ''' </summary>
    Private _logisalAppPath As String = ""
    Private _downloadZipFileName As String = ""
    Private _oldVersionDirectory As String = ""
    Private _newVersionDirectory As String = ""
    Private _instelKopFilePath As String = ""
    ''' <summary>
    ''' Set by CopyDirectoryContent to the file whose copy failed, so CopyNewToAppDir can name it in
    ''' its message.
    ''' </summary>
    Private _fileNameInUse As String = ""

#Region "Progress Form"
    ''' <summary>
    ''' Runs from Shown rather than Load so the progress form is visible before the long blocking
    ''' update work starts on the UI thread.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ExecuteUpdate()
    End Sub
#End Region

#Region "Update Methods"
    ''' <summary>
    ''' Runs the update steps in a fixed order, each depending on the previous: the zip must be
    ''' downloaded before its version is checked, and the backup must exist before extracted files
    ''' overwrite anything. The first step that returns False hands off to TerminateUpdateProcess,
    ''' which restores and cleans up. If the zip is not on the server, the main program is started
    ''' unchanged and only developers see a warning.
    ''' </summary>
    Public Sub ExecuteUpdate()
        SetGlobals()

        If Not DownloadExists() Then
            If Methods.IsDeveloper Then AlertMissingDownload()
            Me.Hide()
            StartLogisal()
            ' Application.Exit closes the forms but returns to this method, so the Exit Sub that
            ' follows is what stops the remaining steps from running.
            Application.Exit()
            Exit Sub
        End If

        ShowSubProgress(_logisalAppPath)

        ShowProgress("Validating...")
        If Not ValidateGlobals() Then
            TerminateUpdateProcess()
            Exit Sub
        End If

        ShowProgress("Downloading update...")
        If Not DownloadUpdate() Then
            TerminateUpdateProcess()
            Exit Sub
        End If

        ShowProgress("Validating downloaded version...")
        If Not ValidateDownloadedVersion() Then
            TerminateUpdateProcess()
            Exit Sub
        End If

        ShowProgress("Backing up...")
        If Not BackupOldVersion() Then
            TerminateUpdateProcess()
            Exit Sub
        End If

        ShowProgress("Extracting update...")
        If Not ExtractUpdate() Then
            TerminateUpdateProcess()
            Exit Sub
        End If

        ShowProgress("Copying new files to program directory...")
        If Not CopyNewToAppDir() Then
            TerminateUpdateProcess()
            Exit Sub
        End If

        ShowProgress("Finalizing...")
        If Not WriteVersionToInstelKop() Then
            TerminateUpdateProcess()
            Exit Sub
        End If

        ' Cleanup runs only after every step has succeeded; failures are cleaned up through
        ' TerminateUpdateProcess instead.
        Cleanup()
        Me.Hide()
        If AskOpenReadmeWebpage() Then OpenReadMeWebPage()
        StartLogisal()
        Application.Exit()
    End Sub

    Private Sub AlertMissingDownload()
        Dim downloadUrl As String = $"{_downloadUri}/{_downloadZipFileName}"
        Dim msg As String = ""
        msg &= "Logisal probeert te updaten en zoekt daarom naar het bestand:" & vbCrLf
        msg &= $"{downloadUrl}" & vbCrLf
        msg &= "" & vbCrLf
        msg &= "Dit bestand kan niet gevonden worden." & vbCrLf
        msg &= "Dit is ook zo voor de gebruiker, maar die merkt er verder niks van." & vbCrLf
        msg &= "Logisal wordt nu in elk geval niet bijgewerkt." & vbCrLf
        msg &= "Zorg ervoor dat dat bestand bestaat!"
        Methods.ShowMessage(msg, MessageBoxIcon.Error, MessageBoxButtons.OK)
    End Sub

    ''' <summary>
    ''' Restore copies back whatever BackupOldVersion saved. If the failure happened before the
    ''' backup directory was created, CopyDirectoryContent finds no source directory and returns at
    ''' once, so nothing is copied.
    ''' </summary>
    Private Sub TerminateUpdateProcess()
        Restore()
        Cleanup()
        Application.Exit()
    End Sub
#End Region

#Region "WriteGlobals"
    ''' <summary>
    ''' The order matters: the version must be known before the app name is built, the app name
    ''' before the registry lookup, and the app path before the instel.kop and temporary-directory
    ''' paths. For example, version 1234 with the silent type gives updsilent1234.zip.
    ''' </summary>
    Private Sub SetGlobals()
        _currentVersion = Methods.GetAssemblyVersionYear()
        _logisalAppName = $"Logisal{_currentVersion}"
        _logisalAppPath = GetLogisalAppPath()
        _downloadZipFileName = GetDownloadZipFileName()
        _instelKopFilePath = $"{_logisalAppPath}instel.kop"
        ' Each temporary directory is the app path plus "tmp" plus the last 12 characters of a
        ' fresh GUID string, i.e. its final hyphen-free group. The two calls give distinct names
        ' for the backup and the extraction.
        _oldVersionDirectory = $"{_logisalAppPath}tmp{Strings.Right(Guid.NewGuid.ToString, 12)}"
        _newVersionDirectory = $"{_logisalAppPath}tmp{Strings.Right(Guid.NewGuid.ToString, 12)}"
    End Sub
#End Region

#Region "Download exists"
    Private Function DownloadExists() As Boolean
        Dim _uri As String = $"{_downloadUri}/{_downloadZipFileName}"
        Return URLExists(_uri)
    End Function

    ''' <summary>
    ''' Sends a HEAD request, so nothing is downloaded. GetResponse throws for error statuses such
    ''' as 404, and any exception, including network failures and bad addresses, yields False. Only
    ''' a 200 response counts as existing.
    ''' </summary>
    Public Function URLExists(uri As String) As Boolean
        Dim request = Net.WebRequest.Create(uri)
        request.Method = "HEAD"

        Try
            Using response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
                Return response.StatusCode.ToString() = "OK"
            End Using
        Catch
            Return False
        End Try

    End Function
#End Region

#Region "Validate Globals"
    ''' <summary>
    ''' Checks in a fixed order and reports only the first failure: a numeric four-character
    ''' version, then an existing app directory, then instel.kop inside it. An empty app path, which
    ''' GetLogisalAppPath returns whenever a registry part is missing, fails the second check.
    ''' </summary>
    Private Function ValidateGlobals() As Boolean
        Dim errMsg As String = String.Empty
        If _currentVersion.Length <> 4 OrElse Not IsNumeric(_currentVersion) Then
            errMsg = "Silent update kan de huidige Logisal versie niet vaststellen. Bel Support om dit op te lossen."

        ElseIf _logisalAppPath = String.Empty OrElse _logisalAppPath.Length = 1 OrElse Not Directory.Exists(_logisalAppPath) Then
            errMsg = $"Silent update kan {_logisalAppName} niet vinden. Start LogiSal en doe Beheer > Update."

        ElseIf Not File.Exists(_instelKopFilePath) Then
            errMsg = "Bestand Instel.kop niet gevonden."
        End If

        If errMsg <> String.Empty Then
            Methods.ShowMessage(errMsg, MessageBoxIcon.Error, MessageBoxButtons.OK)
        End If
        Return errMsg = String.Empty
    End Function
#End Region

#Region "Download Update / Validate Version"
    ''' <summary>
    ''' A stale zip from an earlier run is deleted first so the fresh download replaces it. The
    ''' ServicePointManager settings are process-wide and force TLS 1.2 for this and any later
    ''' request. Any failure is reported through HandleException and returns False.
    ''' </summary>
    Private Function DownloadUpdate() As Boolean
        Dim uri As String = $"{_downloadUri}/{_downloadZipFileName}"
        Dim downloadFilePath As String = String.Concat(_logisalAppPath, _downloadZipFileName)
        Try
            If File.Exists(downloadFilePath) Then File.Delete(downloadFilePath)
            Using client As New WebClient
                Net.ServicePointManager.Expect100Continue = True
                Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
                client.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")
                client.Credentials = System.Net.CredentialCache.DefaultCredentials
                client.DownloadFile(uri, downloadFilePath)
            End Using
            Return True
        Catch ex As Exception
            Dim custommsg As String = "Fout tijdens Silent Update (DownloadUpdate). Proces wordt beeindigd."
            Methods.HandleException(ex, custommsg)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The first line of versie.txt must start with the four-digit version of the installed
    ''' program. For example, "1234 release" gives "1234" and passes when _currentVersion is "1234".
    ''' "  1234" (leading spaces) gives "12" after Left and Trim, so it fails as a mismatch. Each
    ''' rule throws, and the single Catch turns every one into a reported False.
    ''' </summary>
    Private Function ValidateDownloadedVersion() As Boolean
        Try
            ' At this point the new-version directory does not exist yet, so GetVersionTextLine
            ' extracts only versie.txt from the zip to read it.
            Dim firstLine = GetVersionTextLine()
            If String.IsNullOrWhiteSpace(firstLine) Then
                Throw New Exception($"Op de eerste regel van 'versie.txt' staat niets, terwijl daar de versie van de download wordt verwacht.")

            ElseIf firstLine.Trim.Length < 4 Then
                Throw New Exception($"Op de eerste regel van 'versie.txt' staat iets anders dan versie van de download. Kan niet verder.")
            End If

            Dim versionPart As String = Strings.Left(firstLine, 4).Trim
            If Not IsNumeric(versionPart) Then
                Throw New Exception($"De eerste vier karakters op de eerste regel van 'versie.txt' is iets anders dan een jaartal. Kan niet verder.")

            ElseIf versionPart <> _currentVersion Then
                Throw New Exception($"De gedownloade update is voor een andere versie ({versionPart}) dan voor de geïnstalleerde versie ({_currentVersion}).")
            End If

            Return True
        Catch ex As Exception
            Dim custommsg As String = "Fout tijdens Silent Update (ValidateDownloadedVersion). Proces wordt beeindigd."
            Methods.HandleException(ex, custommsg)
            Return False
        End Try
    End Function
#End Region

#Region "Backup"
    ''' <summary>
    ''' Saves only the files the update will overwrite: for each name listed from the zip, the
    ''' existing file in the app directory is copied flat into the backup directory. Files that do
    ''' not exist yet are skipped, so restoring cannot bring back something that was not there. Any
    ''' earlier backup directory with the same name is removed first.
    ''' </summary>
    Private Function BackupOldVersion() As Boolean
        Dim _updateFilePath As String = $"{ _logisalAppPath}{_downloadZipFileName}"
        Dim _progressCounter As Integer = 0

        Try
            If Not File.Exists(_updateFilePath) Then
                Methods.ShowMessage("Kan de update niet vinden. Proces wordt beëindigd.", MessageBoxIcon.Error, MessageBoxButtons.OK)
                Return False
            End If

            If Directory.Exists(_oldVersionDirectory) Then
                Directory.Delete(_oldVersionDirectory, True)
            End If
            Directory.CreateDirectory(_oldVersionDirectory)

            Dim _zippedFiles As List(Of String) = Methods.GetZippedFilesNamesList(_updateFilePath, _excludeFileNames)

            Dim _filesCount As Integer = _zippedFiles.Count
            For Each fileName In _zippedFiles
                _progressCounter += 1
                ShowSubProgress($"Backing up file {_progressCounter} of {_filesCount}")

                Dim source As String = $"{_logisalAppPath}{fileName}"
                Dim destination As String = $"{_oldVersionDirectory}\{fileName}"
                If File.Exists(source) Then File.Copy(source, destination, True)
            Next

            Return True
        Catch ex As Exception
            Dim custommsg As String = "Fout tijdens Silent Update (Backup). Proces wordt beeindigd."
            Methods.HandleException(ex, custommsg)
            Return False
        End Try
    End Function
#End Region

#Region "Extract Update / Copy files"
    ''' <summary>
    ''' Extracts every non-excluded entry into the new-version directory. The versie.txt already
    ''' extracted during validation is deleted and re-extracted by ExtractEntries, so the earlier
    ''' partial extraction does not collide.
    ''' </summary>
    Private Function ExtractUpdate() As Boolean
        Dim _updateFilePath As String = $"{ _logisalAppPath}{_downloadZipFileName}"
        Return Unzip(_updateFilePath, _newVersionDirectory, "ExtractUpdate")
    End Function

    ''' <summary>
    ''' Copying stops at the first file that cannot be overwritten, typically one still locked by
    ''' the running program, and the returned False triggers a restore from the backup.
    ''' </summary>
    Private Function CopyNewToAppDir() As Boolean
        If CopyDirectoryContent(_newVersionDirectory, _logisalAppPath, "Updating") Then
            Return True
        Else
            If Not _logisalAppPath.EndsWith("\") Then _logisalAppPath &= "\"
            Methods.ShowMessage($"De update kan niet worden afgemaakt, omdat er een bestand in gebruik is ({_logisalAppPath}{_fileNameInUse}). Sluit logisal af en probeer het nog eens.", MessageBoxIcon.Error, MessageBoxButtons.OK)
            Return False
        End If
    End Function
#End Region

#Region "InstelVersion / Finalize"
    ''' <summary>
    ''' Replaces the seventh line (index 6) of instel.kop with the first line of versie.txt, which
    ''' is now read from the extracted directory. A file with fewer than seven lines throws an index
    ''' exception, which is caught, reported, and returns False.
    ''' </summary>
    Private Function WriteVersionToInstelKop() As Boolean
        Try
            Dim lversion = GetVersionTextLine()
            Dim lLines() As String = File.ReadAllLines(_instelKopFilePath)
            lLines(6) = lversion
            File.WriteAllLines(_instelKopFilePath, lLines)
            Return True
        Catch ex As Exception
            Dim custommsg As String = "Fout tijdens Silent Update (InstelVersionUpdate). Proces wordt beeindigd."
            Methods.HandleException(ex, custommsg)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' versie.txt is deleted from the app directory because CopyNewToAppDir copied it there along
    ''' with the other extracted files. Errors are reported but not rethrown, so the caller still
    ''' continues to exit or start the program.
    ''' </summary>
    Private Sub Cleanup()
        Dim _versieFilePath As String = $"{_logisalAppPath}versie.txt"
        Dim _updateFilePath As String = $"{ _logisalAppPath}{_downloadZipFileName}"
        Try
            If File.Exists(_versieFilePath) Then File.Delete(_versieFilePath)
            If File.Exists(_updateFilePath) Then File.Delete(_updateFilePath)
            If Directory.Exists(_oldVersionDirectory) Then Directory.Delete(_oldVersionDirectory, True)
            If Directory.Exists(_newVersionDirectory) Then Directory.Delete(_newVersionDirectory, True)
        Catch ex As Exception
            Dim custommsg As String = "Fout tijdens Silent Update (Cleanup). Proces wordt beeindigd."
            Methods.HandleException(ex, custommsg)
        End Try
    End Sub

    ''' <summary>
    ''' The Boolean returned by Methods.ShowMessage for the Yes/No question decides whether the
    ''' readme is opened.
    ''' </summary>
    Private Function AskOpenReadmeWebpage() As Boolean
        Dim msg As String = "De update is klaar. Indien er belangrijke wijzigingen zijn, staat dat omschreven in de leesmij." & vbCrLf & vbCrLf & "Wilt u de leesmij nu openen?"
        Return Methods.ShowMessage(msg, MessageBoxIcon.Information, MessageBoxButtons.YesNo)
    End Function

    ''' <summary>
    ''' Passing an address to Process.Start opens it through the shell in the default browser; the
    ''' page path includes the current version.
    ''' </summary>
    Private Sub OpenReadMeWebPage()
        Process.Start($"https://support.example/leesmij/leesmij-{_currentVersion}/")
    End Sub

    ''' <summary>
    ''' The executable name is built from the app path and the version, so it only resolves when
    ''' SetGlobals found a valid app directory.
    ''' </summary>
    Private Sub StartLogisal()
        Process.Start($"{_logisalAppPath}selnodor{_currentVersion}.exe")
    End Sub
#End Region


#Region "Restore"
    ''' <summary>
    ''' continueOnError is True here so one locked file does not stop the remaining backed-up files
    ''' from being put back.
    ''' </summary>
    Private Sub Restore()
        ShowProgress("Un-doing changes...")
        CopyDirectoryContent(_oldVersionDirectory, _logisalAppPath, "Restoring", True)
    End Sub

    ''' <summary>
    ''' Copies only the top-level files, which matches how ExtractEntries flattens zip entries to
    ''' bare names. Both paths are normalised to end with a backslash before names are appended. It
    ''' returns False without copying if either directory is missing. Without continueOnError the
    ''' first failing copy records its name in _fileNameInUse and stops the loop; with it, failures
    ''' are skipped and the result stays True.
    ''' </summary>
    Private Function CopyDirectoryContent(sourceDirPath As String, targetDirPath As String, progressVerb As String, Optional continueOnError As Boolean = False) As Boolean
        If Not sourceDirPath.EndsWith("\") Then sourceDirPath = $"{sourceDirPath}\"
        If Not targetDirPath.EndsWith("\") Then targetDirPath = $"{targetDirPath}\"

        If Not Directory.Exists(sourceDirPath) OrElse Not Directory.Exists(targetDirPath) Then Return False

        Dim _result As Boolean = True

        Dim counter As Integer = 0
        Dim _files = New DirectoryInfo(sourceDirPath).GetFiles()
        Dim _filesCount As Integer = _files.Count
        For Each fil As FileInfo In _files
            counter += 1
            Dim fileName As String = fil.Name
            ShowSubProgress($"{progressVerb} file {counter} of {_filesCount}")
            Dim source As String = $"{sourceDirPath}{fileName}"
            Dim target As String = $"{targetDirPath}{fileName}"
            Try
                File.Copy(source, target, True)
            Catch ex As Exception
                If continueOnError Then
                    _result = True
                    Continue For
                End If
                _fileNameInUse = fil.Name
                _result = False
                Exit For
            End Try
        Next
        Return _result
    End Function
#End Region

#Region "Progress Labels"
    ''' <summary>
    ''' The update runs on the UI thread inside the Shown handler, so Refresh forces an immediate
    ''' repaint; otherwise the label would not change until the whole update finished.
    ''' </summary>
    Private Sub ShowProgress(text As String)
        lbl_FormTitle.Text = text
        Me.Refresh()
    End Sub

    Private Sub ShowSubProgress(text As String)
        lblPad.Text = text
        Me.Refresh()
    End Sub
#End Region

#Region "Get Globals"
    ''' <summary>
    ''' Reads the "OpgestartIn" value under HKEY_CURRENT_USER\&lt;app name&gt;\Settings. A missing
    ''' key, a missing value or a blank value returns an empty string. A non-empty path gets a
    ''' trailing backslash so callers can append file names directly.
    ''' </summary>
    Private Function GetLogisalAppPath() As String
        Dim _registryPath As String = _logisalAppName
        Using _objKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(_registryPath, True)
            If _objKey Is Nothing Then Return String.Empty

            Using _settingsKey As RegistryKey = _objKey.OpenSubKey("Settings", True)
                If _settingsKey Is Nothing Then Return String.Empty

                Dim _value As Object = _settingsKey.GetValue("OpgestartIn")
                If _value Is Nothing Then Return String.Empty

                Dim _path As String = _value.ToString.Trim
                If _path = String.Empty Then Return String.Empty
                If Not _path.EndsWith("\") Then _path = _path & "\"
                Return _path
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The first command-line argument selects between the complete and the silent zip; for version
    ''' 1234, "totaal" gives updtotaal1234.zip.
    ''' </summary>
    Private Function GetDownloadZipFileName() As String
        Select Case GetUpdateType()
            Case UpdateType.Complete
                Return $"updtotaal{_currentVersion}.zip"
            Case UpdateType.Silent
                Return $"updsilent{_currentVersion}.zip"
            Case Else
                Return ""
        End Select
    End Function

#End Region

#Region "GetNewVersion"
    ''' <summary>
    ''' Reads the first line of versie.txt, extracting just that file from the downloaded zip if it
    ''' is not already in the new-version directory. On failure it reports the error and returns an
    ''' empty string, which ValidateDownloadedVersion rejects as an empty first line.
    ''' </summary>
    Private Function GetVersionTextLine() As String
        Dim _versionFilePath As String = $"{_newVersionDirectory}\versie.txt"
        If Directory.Exists(_newVersionDirectory) AndAlso File.Exists(_versionFilePath) Then
            ' previous action (validate download) already unzipped, we're good to go
            Return File.ReadLines(_versionFilePath)(0)
        End If

        ' we now can only grab the version from the versie.txt file in the upd*.zip file.
        Dim _updateFilePath As String = $"{ _logisalAppPath}{_downloadZipFileName}"
        Try
            If Not Directory.Exists(_newVersionDirectory) Then Directory.CreateDirectory(_newVersionDirectory)
            Unzip(_updateFilePath, _newVersionDirectory, "GetVersionTextLine", "versie.txt")
            If Not File.Exists(_versionFilePath) Then Throw New Exception("Bestand 'versie.txt' is niet aanwezig in de dowload Zip.")
            Return File.ReadLines(_versionFilePath)(0)
        Catch ex As Exception
            Methods.HandleException(ex, ex.Message)
            Return String.Empty
        End Try
    End Function
#End Region

#Region "UnZip Update zip file"
    ''' <summary>
    ''' The progress total is the number of archive entries minus those on the exclusion list. Any
    ''' exception while opening or extracting is reported with locationInCode naming the caller, and
    ''' the call fails.
    ''' </summary>
    Private Function Unzip(zipFilePath As String, targetDirectory As String, locationInCode As String, Optional thisFileNameOnly As String = "")
        Try
            Using archive As ZipArchive = ZipFile.OpenRead(zipFilePath)
                Dim _filesCount As Integer = archive.Entries.Count
                For Each entry In archive.Entries
                    If _excludeFileNames.Contains(entry.Name) Then _filesCount -= 1
                Next

                If Not Directory.Exists(targetDirectory) Then Directory.CreateDirectory(targetDirectory)
                ExtractEntries(archive, targetDirectory, _filesCount, thisFileNameOnly)
                archive.Dispose()
            End Using
            Return True
        Catch ex As Exception
            Dim custommsg As String = $"Fout tijdens Silent Update ({locationInCode} -> Unzip). Proces wordt beeindigd."
            Methods.HandleException(ex, custommsg)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Directory entries have an empty Name and are skipped, as are excluded names. When
    ''' thisFileNameOnly is given, only entries whose name matches it case-insensitively are
    ''' extracted. Entries are written by bare name, flattening any folders in the archive. An
    ''' existing target is deleted first because ExtractToFile without the overwrite flag throws if
    ''' the file exists.
    ''' </summary>
    Private Sub ExtractEntries(archive As ZipArchive, targetDirectory As String, filesCount As Integer, thisFileNameOnly As String)
        Dim _progressCounter As Integer = 0
        Dim _subProgressText As String

        For Each entry As ZipArchiveEntry In archive.Entries
            If String.IsNullOrEmpty(entry.Name) Then Continue For
            If _excludeFileNames.Contains(entry.Name) Then Continue For
            If thisFileNameOnly = String.Empty Or entry.Name.ToLower = thisFileNameOnly.ToLower Then

                Dim dest As String = targetDirectory & "\" & entry.Name
                If File.Exists(dest) Then File.Delete(dest)
                _progressCounter += 1
                _subProgressText = $"Extracting file {_progressCounter} of {filesCount}"
                lblPad.Text = _subProgressText
                lblPad.FindForm.Refresh()
                entry.ExtractToFile(targetDirectory & "\" & entry.Name)
            End If
        Next
    End Sub
#End Region

#Region "Helpers"

    ''' <summary>
    ''' Only the first argument matters and the match ignores case: "totaal" selects the complete
    ''' update, and anything else, including no argument at all, selects the silent update.
    ''' </summary>
    Private Function GetUpdateType() As UpdateType
        ' get args
        Dim _args As ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
        Dim _argument As String
        _argument = If(_args.Any(), _args.Item(0), String.Empty)

        Select Case _argument.ToLower
            Case "totaal"
                Return UpdateType.Complete
            Case "silent"
                Return UpdateType.Silent
            Case Else
                Return UpdateType.Silent
        End Select
    End Function
#End Region
End Class
