Imports System.IO
Imports System.Net.Http
Imports SelnoDor.GeneralFunctions

''' <summary>
''' Keeps the local SilentUpdate executable current. It compares the local file's version with a
''' version text published under the update address. When the remote version is higher, it downloads
''' the executable.
''' </summary>
Public Class RepositoryDownloadSilentUpdate

    Private _localFilePath As String
    Private _localVersionString As String = ""
    Private _remoteVersionString As String = ""

    Public Sub New()
        ' Pad is joined directly to the file name, so it must already end with a directory
        ' separator.
        _localFilePath = $"{Pad}SilentUpdate.exe"
    End Sub

    Public Sub UpdateSilentUpdate()
        ' Nothing happens when the versions are equal or the remote version cannot be read,
        ' because both cases then compare as not newer.
        If IsUpdateAvailable() Then ExecuteUpdate()
    End Sub

    Private Sub ExecuteUpdate()
        DownloadUpdate()
    End Sub

    Private Function DownloadUpdate() As Boolean
        Dim remoteVersion As String = GetAssemblyVersionYear()

        Dim remoteFilePath = $"{My.Settings.UpdateAdres}silentupdate/{remoteVersion}/SilentUpdate.exe"
        ' The download lands in a side file first, so a failed transfer does not delete the
        ' existing executable.
        Dim tempFilePath = $"{_localFilePath}_tmp"
        Try
            If File.Exists(tempFilePath) Then
                File.Delete(tempFilePath)
            End If

            Using myClient = New Net.WebClient()
                Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
                myClient.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")
                myClient.Credentials = Net.CredentialCache.DefaultCredentials
                myClient.DownloadFile(remoteFilePath, tempFilePath)
            End Using
            ' The old executable is removed only after the download succeeded; File.Copy would
            ' otherwise throw on an existing target.
            If File.Exists(_localFilePath) Then
                File.Delete(_localFilePath)
            End If
            File.Copy(tempFilePath, _localFilePath)

        Catch ex As Exception
            Dim currentMethodName = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim errorMessage = String.Format("Fout tijdens fondsen Update ({0}). Proces wordt beeindigd.", currentMethodName)
            ' Failures are reported through HandleException and signalled by returning False; the
            ' Finally block still removes the temporary file.
            HandleException(ex, errorMessage)
            Return False
        Finally

            If File.Exists(tempFilePath) Then
                File.Delete(tempFilePath)
            End If
        End Try
        Return True

    End Function

    Private Function IsUpdateAvailable() As Boolean
        ' These calls fill the two version-string fields that the next line reads, so they must
        ' run before the comparison.
        Dim localVersion As Integer = GetLocalVersion()
        Dim remoteVersion As Integer = GetRemoteVersion()
        Return ParseVersion(_localVersionString) < ParseVersion(_remoteVersionString)
    End Function

    Private Function GetLocalVersion() As Integer
        _localVersionString = ""
        If Not File.Exists(_localFilePath) Then
            Return 0
        End If
        Dim localVersion = FileVersionInfo.GetVersionInfo(_localFilePath).FileVersion
        _localVersionString = localVersion
        Return VersionToInteger(localVersion)

    End Function

    Private Function GetRemoteVersion() As Integer
        Dim remoteVersion = ""
        _remoteVersionString = ""
        Dim yearFromAssembly = GetAssemblyVersionYear()
        Dim remoteFilePath = $"{My.Settings.UpdateAdres}silentupdate/{yearFromAssembly}/SilentUpdate_version.txt"
        Try
            Using myClient = New HttpClient()
                Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
                ' .Result blocks until the text arrives. A blank or whitespace response returns 0
                ' early and leaves the remote string empty.
                remoteVersion = myClient.GetStringAsync(remoteFilePath).Result
                If String.IsNullOrWhiteSpace(remoteVersion) Then
                    Return 0
                End If
            End Using
        Catch ex As Exception
            Dim currentMethodName = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim errorMessage = String.Format("Fout tijdens SilentUpdate Update ({0}). Proces wordt beeindigd.", currentMethodName)
            HandleException(ex, errorMessage)
        End Try

        _remoteVersionString = remoteVersion
        Return VersionToInteger(remoteVersion)
    End Function

    Private Function ParseVersion(versionString As String) As System.Version
        Dim parsed As System.Version = Nothing
        If versionString Is Nothing Then Return New System.Version(0, 0, 0, 0)
        versionString = versionString.Trim()
        ' A bare number such as "7" becomes "7.0", which TryParse accepts. Its missing build and
        ' revision parts come back as -1 and are clamped to 0, giving 7.0.0.0.
        If Not versionString.Contains(".") Then versionString &= ".0"
        If Not System.Version.TryParse(versionString, parsed) Then Return New System.Version(0, 0, 0, 0)
        Return New System.Version(parsed.Major, parsed.Minor, Math.Max(parsed.Build, 0), Math.Max(parsed.Revision, 0))
    End Function

    Private Function VersionToInteger(versionString As String) As Integer
        versionString = versionString.Replace(".", "").Trim()
        If Not IsNumeric(versionString) Then
            Return 0
        End If
        Return Convert.ToInt32(versionString)
    End Function
End Class

''' <summary>
''' Field-only data holder with five text fields and a Boolean print flag, and no behaviour of its
''' own.
''' </summary>
Public Class objReserveringenGegevens
    Public omschrijving As String
    Public grondSlag As String
    Public percentageOfBe As String
    Public opbouw As String
    Public cumulatieven As String
    Public printJaNee As Boolean
End Class
