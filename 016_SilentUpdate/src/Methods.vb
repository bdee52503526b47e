''' <summary>
''' Shared helpers for an updater: reading the year prefix of this program's file version, reporting
''' exceptions in a message box, and listing the file names inside a zip archive. HandleException
''' shows its text through ShowMessage. It adds technical detail only when IsDeveloper matches the
''' local machine. GetZippedFilesNamesList passes read failures to HandleException, so the user sees
''' a dialog and the caller still gets a list.
''' </summary>
Public Class Methods

    Private Shared Function GetAssemblyVersion() As String
        Dim VersionString As String
        ' The version comes from the file-version resource of the file the executing assembly was
        ' loaded from, not from the assembly version attribute.
        VersionString = System.Diagnostics.FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileVersion
        Return VersionString
    End Function

    Public Shared Function GetAssemblyVersionYear() As String
        ' 2024 upwards is so far managed with this procedure.
        ' Cave: Every version must start with a 4-digit-number as year.
        Dim AssemblyVersion As String = GetAssemblyVersion()
        If AssemblyVersion.Length < 4 Then Return ""
        ' For example, "2024.3.1.0" gives "2024", while "1999.2" gives "1999", which fails the
        ' "20" check and returns "".
        Dim Sub4charsYear As String = Microsoft.VisualBasic.Left(AssemblyVersion, 4)
        If NOT IsNumeric(Sub4charsYear) OrElse
            NOT Sub4charsYear.StartsWith("20") Then
            Return ""
        End If
        Return Sub4charsYear
    End Function

    Public Shared Function IsDeveloper() As Boolean
        ' 'fe80::40a:3e4a:3b35:5631%6' is my home pc's netadress
        Return System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList(0).ToString = "fe80::40a:3e4a:3b35:5631%6"
    End Function

    Public Shared Sub HandleException(ByVal ex As Exception,
                                      ByVal userMessage As String)

        Dim text As String = String.Empty
        If IsDeveloper() Then
            text &= ex.Message
            text &= vbCrLf & vbCrLf & ex.StackTrace
            text &= vbCrLf & vbCrLf & "(Gewone gebruikers krijgen deze user-friendly melding:)"
            text &= vbCrLf & vbCrLf & userMessage
        Else
            text = userMessage
        End If

        ' Nothing is shown when userMessage is empty, even on the developer machine.
        If userMessage <> String.Empty Then ShowMessage(text)

    End Sub

    Public Shared Function ShowMessage(ByVal text As String,
                                        Optional messageBoxIcon As MessageBoxIcon = MessageBoxIcon.Hand,
                                        Optional messageBoxButtons As MessageBoxButtons = MessageBoxButtons.OK) As Boolean

        Dim dialogResult As DialogResult = MessageBox.Show(text, "Selnodor Software Updater", messageBoxButtons, messageBoxIcon)
        ' Returns True for OK or Yes and False for any other button, such as Cancel or No.
        Return (dialogResult = DialogResult.OK OrElse dialogResult = DialogResult.Yes)

    End Function

    Public Shared Function GetZippedFilesNamesList(zipFilePath As String,
                                                   excludeFileNames As List(Of String)) As List(Of String)

        Dim result As New List(Of String)
        ' Get contents of zipfile without unpacking and add those files to a list.
        Try
            Using zip As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(zipFilePath)
                For Each entry As IO.Compression.ZipArchiveEntry In zip.Entries
                    ' do not report updating of following changeful items
                    If excludeFileNames.Contains(entry.Name) Then Continue For
                    result.Add(entry.Name)
                Next
                zip.Dispose()
            End Using
        Catch excp As Exception
            Dim errMsg As String = String.Format("Fout tijdens Silent Update. Proces wordt beeindigd.")
            HandleException(excp, errMsg)
        End Try
        ' After a failure, this holds whatever names were collected before it.
        Return result
    End Function
End Class
