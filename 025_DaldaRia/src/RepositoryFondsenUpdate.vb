' Keeps a local semicolon-separated fund list file up to date from a remote server.
' UpdateFondsenFix makes sure the local file exists, then runs ExecuteUpdate either
' unconditionally in developer mode or only when a remote JSON timestamp is newer than the local
' file's write time. ExecuteUpdate downloads a CSV, loads both files into DataTables with
' generated ColumnNN names, and replaces or adds local rows whose content differs. It then
' rewrites the local file sorted by id. The ids it changed are collected in _updatedIds and
' matched against group files in three-character subfolders, giving the fund names that the user
' sees in a closing dialog.
Option Explicit On
Option Strict On
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json
Imports SelnoDor.GeneralFunctions

Friend Class RepositoryFondsenUpdate

#Region "✅ Class Declarations"

    ''' <summary>
    ''' Temporary download target; CleanUp deletes it before and after every update run.
    ''' </summary>
    Private ReadOnly _UpdateFilePath As String = $"{Pad}fondsenUpdate.fix"
    ''' <summary>
    ''' Local fund list: one line per fund, id first and, after preparation, a dd-MM-yyyy date last.
    ''' </summary>
    Private ReadOnly _fondsenFilePath As String = $"{Pad}fondsen.fix"
    ''' <summary>
    ''' Ids of funds replaced or added in the current run, each held once; CollectFondsNamesToReport
    ''' only reports funds whose id is in here.
    ''' </summary>
    Private ReadOnly _updatedIds As New List(Of Integer)
    ''' <summary>
    ''' Distinct fund names shown in the finished dialog; filled by CollectFondsNamesToReport and
    ''' read by ShowFinishedMessage.
    ''' </summary>
    Private ReadOnly _updatedNames As New List(Of String)

#End Region ' Class

#Region "✅ Update Public"

    Public Sub UpdateFondsenFix()
        Dim developerMode As Boolean = IsDeveloper()
        ' A missing file is created with an old write time, so the date check that follows has a
        ' local value to compare against.
        If Not File.Exists(_fondsenFilePath) Then
            CreateLocalFixFile()
        End If
        Dim execUpdate As Boolean
        If developerMode Then
            execUpdate = True
        Else
            ' Outside developer mode an update only runs when the remote timestamp is strictly
            ' later than the local file's write time.
            execUpdate = IsUpdateAvailable()
        End If
        If execUpdate Then
            ExecuteUpdate()
        End If
    End Sub

    Public Sub CreateLocalFixFile()
        Using writer As New StreamWriter(_fondsenFilePath)
            ' Placeholder content: a single row with id 1 and every other field empty, so the file
            ' has a first line for the later parsing steps.
            writer.Write("1;;;;;;;;;;;;;;;;;;;;;;;")
            writer.Dispose()
        End Using
        ' Backdating to 1 January of last year makes any more recent remote timestamp count as
        ' newer, so a fresh install takes the first update.
        File.SetLastWriteTime(_fondsenFilePath, New DateTime(Today.Year - 1, 1, 1))
    End Sub

#End Region ' Update

#Region "🔻 Update Functions"

#Region "🔹 Dates Functions"

    Private Function IsUpdateAvailable() As Boolean
        Dim localLastModified As DateTime = GetLocalLastModified()
        ' A DateTime compared with Nothing is compared with DateTime.MinValue, which every helper
        ' here returns to mean "unknown"; either side unknown means no update.
        Select Case localLastModified
            Case Is = Nothing : Return False
        End Select
        Dim remoteLastModified As DateTime = GetRemoteLastModified()
        Select Case remoteLastModified
            Case Is = Nothing : Return False
        End Select
        Return remoteLastModified > localLastModified
    End Function

    Private Function GetLocalLastModified() As DateTime
        If Not File.Exists(_fondsenFilePath) Then
            Return Nothing
        End If
        Return FileDateTime(_fondsenFilePath)
    End Function

    Private Function GetRemoteLastModified() As DateTime
        Dim defaultDate As DateTime = Nothing
        Dim remoteInfo As String = GetRemoteInfo()
        If String.IsNullOrWhiteSpace(remoteInfo) Then
            Return defaultDate
        End If
        ' The JSON is expected to be a flat object of string values with separate date and time
        ' keys.
        Dim infoDictionary As Dictionary(Of String, String) = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(remoteInfo)
        Dim hasEntries As Boolean = infoDictionary.Any()
        Select Case hasEntries
            Case Is = False : Return defaultDate
        End Select
        Dim remoteModifiedDate As DateTime = GetRemoteModifiedDate(infoDictionary, "lastModifiedDate")
        Select Case remoteModifiedDate
            Case Is = Nothing : Return defaultDate
        End Select
        Dim remoteModifiedTime As DateTime = GetRemoteModifiedTime(infoDictionary, "lastModifiedTime")
        Select Case remoteModifiedTime
            Case Is = Nothing : Return defaultDate
        End Select
        ' Joins the date part and the time part; for example a time of 14:05:09 gives that date at
        ' 14:05:09. The placeholder year of the time value is dropped.
        Return New DateTime(remoteModifiedDate.Year, remoteModifiedDate.Month, remoteModifiedDate.Day, remoteModifiedTime.Hour, remoteModifiedTime.Minute, remoteModifiedTime.Second)
    End Function

    Private Function GetRemoteInfo() As String
        Dim fondsenInfoJson As String = ""
        Dim assemblyVersionYear As String = GetAssemblyVersionYear()
        ' The remote folder is chosen by the assembly version year, so each yearly release reads
        ' its own settings and CSV.
        Dim infoUrl As String = $"{My.Settings.UpdateAdres}fondsenlijst/{assemblyVersionYear}/fondsenSettings.php"
        Try
            Using client As New HttpClient()
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
                ' Blocks until the request completes; on any failure the empty string is returned,
                ' which GetRemoteLastModified turns into MinValue, so no update runs.
                fondsenInfoJson = client.GetStringAsync(infoUrl).Result
            End Using
        Catch ex As Exception
            Dim methodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim msg As String = $"Fout tijdens fondsen Update ({methodName}). Proces wordt beeindigd."
            HandleException(ex, msg)
        End Try
        Return fondsenInfoJson
    End Function

    Private Function GetRemoteModifiedDate(myDictionary As Dictionary(Of String, String), keyName As String) As DateTime
        Dim defaultDate As DateTime = Nothing
        If Not myDictionary.ContainsKey(keyName) Then
            Return defaultDate
        End If
        ' Expects "yyyy-mm-dd": exactly three dash-separated numeric parts, so UBound must be 2.
        Dim datePart() As String = myDictionary(keyName).ToString.Split("-"c)
        Select Case UBound(datePart)
            Case Is <> 2 : Return defaultDate
        End Select
        Select Case IsNumeric(datePart(0))
            Case Is = False : Return defaultDate
        End Select
        Select Case IsNumeric(datePart(1))
            Case Is = False : Return defaultDate
        End Select
        Select Case IsNumeric(datePart(2))
            Case Is = False : Return defaultDate
        End Select
        Dim yy As Integer = Convert.ToInt32(datePart(0))
        ' The range checks return MinValue for out-of-range parts instead of letting the DateTime
        ' constructor reject them.
        If yy < 1900 Or yy > 2099 Then Return defaultDate
        Dim mm As Integer = Convert.ToInt32(datePart(1))
        If mm < 1 Or mm > 12 Then Return defaultDate
        Dim dd As Integer = Convert.ToInt32(datePart(2))
        If dd < 1 Or dd > 31 Then Return defaultDate
        Return New DateTime(yy, mm, dd)
    End Function

    Private Function GetRemoteModifiedTime(myDictionary As Dictionary(Of String, String), keyName As String) As DateTime
        Dim defaultDate As DateTime = Nothing
        If Not myDictionary.ContainsKey(keyName) Then
            Return defaultDate
        End If
        ' Expects "hh:mm:ss" with exactly three numeric parts within 0–23, 0–59 and 0–59.
        Dim datePart() As String = myDictionary(keyName).ToString.Split(":"c)
        Select Case UBound(datePart)
            Case Is <> 2 : Return defaultDate
        End Select
        Select Case IsNumeric(datePart(0))
            Case Is = False : Return defaultDate
        End Select
        Select Case IsNumeric(datePart(1))
            Case Is = False : Return defaultDate
        End Select
        Select Case IsNumeric(datePart(2))
            Case Is = False : Return defaultDate
        End Select
        Dim hh As Integer = Convert.ToInt32(datePart(0))
        If hh < 0 Or hh > 23 Then Return defaultDate
        Dim nn As Integer = Convert.ToInt32(datePart(1))
        If nn < 0 Or nn > 59 Then Return defaultDate
        Dim ss As Integer = Convert.ToInt32(datePart(2))
        If ss < 0 Or ss > 59 Then Return defaultDate
        ' Only hour, minute and second are used; the fixed date 1900-01-01 is a carrier and is
        ' dropped when the caller combines the parts.
        Return New DateTime(1900, 1, 1, hh, nn, ss)
    End Function

#End Region ' Dates

#Region "🔹 Download Functions"

    Private Sub CleanUp()
        ' Deletes UpdateFile (if exists) and clears updatedIds
        If File.Exists(_UpdateFilePath) Then
            File.Delete(_UpdateFilePath)
        End If
        _updatedIds.Clear()
    End Sub

    ''' <summary>
    ''' Each step must succeed for the next one to run; every early exit goes through CleanUp, so no
    ''' partial download or stale id list remains.
    ''' </summary>
    Private Sub ExecuteUpdate()
        CleanUp() ' clears updatedIds
        ' If there is a fixFile then continue
        If Not DownloadUpdateFile() Then
            CleanUp() : Exit Sub
        End If
        If Not CleanupUpdateFile() Then
            CleanUp() : Exit Sub
        End If
        ' This must run before the local file is read, because GetDataTable drops every row whose
        ' last field is not a date, which would empty the local table.
        If Not PrepareLocalFondsenFile() Then ' adds date field to each line
            CleanUp() : Exit Sub
        End If
        Dim fondsenFixTable As DataTable = GetDataTable(_fondsenFilePath, False)
        ' The download has a header line and the local file does not; both tables take their
        ' column count from their first line, so the two files need the same field count.
        Dim fondsenUpdateTable As DataTable = GetDataTable(_UpdateFilePath, True)
        If fondsenUpdateTable.Rows.Count = 0 Then
            CleanUp() : Exit Sub
        End If
        If Not UpdateFondsenFixTable(fondsenUpdateTable, fondsenFixTable) Then
            CleanUp() : Exit Sub
        End If
        ' If no rows differed, the local file is not rewritten and no message is shown.
        If Not _updatedIds.Any Then
            CleanUp() : Exit Sub
        End If
        If Not FondsenFixTableToFondsenFix(fondsenFixTable) Then
            CleanUp() : Exit Sub
        End If
        CollectFondsNamesToReport(fondsenUpdateTable)
        ' Names are only found for updated funds referenced in a group file; when there are none,
        ' the local file has still been rewritten but the user sees nothing.
        If Not _updatedNames.Any Then
            CleanUp() : Exit Sub
        End If
        CleanUp()
        If ShowFinishedMessage() Then
            OpenReadMeWebPage()
        End If
    End Sub

    Private Function PrepareLocalFondsenFile() As Boolean
        Dim result As Boolean = AddDatesToFondsenFile(_fondsenFilePath)
        Select Case result
            Case Is = False : Return False
        End Select
        ' Passes through the result of AddDatesToFondsenFile; false only comes from a failed
        ' write.
        Return result
    End Function

    Private Function AddDatesToFondsenFile(fondsenFilePath As String) As Boolean
        ' Add dates if not exists
        Dim allLines() As String = File.ReadAllLines(_fondsenFilePath)
        Select Case allLines.Length
            Case Is = 0 : Return True
        End Select
        ' Only the first line is checked: if its last field parses as a date, all lines are taken
        ' to have one already.
        If FileHasDates(_fondsenFilePath) Then
            Return True
        End If
        ' Each line gets ";01-01-1980" appended. Because UpdateFondsenFixTable compares whole
        ' rows, any remote row carries a different date and so replaces its local counterpart.
        Dim dateStr As String = GetDateString(New DateTime(1980, 1, 1))
        Dim txtBlock As String = $";{dateStr}"
        Try
            File.WriteAllLines(_fondsenFilePath, File.ReadAllLines(fondsenFilePath).Select(Function(Line) Line & txtBlock))
        Catch ex As Exception
            Dim methodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim msg As String = $"Fout tijdens fondsen Update ({methodName}). Proces wordt beeindigd."
            HandleException(ex, msg)
            Return False
        End Try
        Return True
    End Function

    Private Function FileHasDates(fondsenFilePath As String) As Boolean
        Dim allLines() As String = File.ReadAllLines(fondsenFilePath)
        Select Case UBound(allLines)
            Case Is = -1 : Return False
        End Select
        Dim delimited() As String = allLines(0).Split(";"c)
        Dim lastIndex As Integer = UBound(delimited)
        Return IsDate(delimited(lastIndex))
    End Function

    Private Function DownloadUpdateFile() As Boolean
        Dim assemblyVersionYear As String = GetAssemblyVersionYear()
        Dim updateUrl As String = $"{My.Settings.UpdateAdres}fondsenlijst/{assemblyVersionYear}/fondsen.csv"
        Try
            ' The previous download is removed first, so a failed download cannot leave an old
            ' file behind for the next steps.
            If File.Exists(_UpdateFilePath) Then
                File.Delete(_UpdateFilePath)
            End If
            Using client As New WebClient()
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
                client.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")
                ' Sends the current Windows user's credentials, for servers or proxies that ask
                ' for authentication.
                client.Credentials = CredentialCache.DefaultCredentials
                client.DownloadFile(updateUrl, _UpdateFilePath)
            End Using
            Return True
        Catch ex As Exception
            Dim methodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim msg As String = $"Fout tijdens fondsen Update ({methodName}). Proces wordt beeindigd."
            HandleException(ex, msg)
        End Try
        Return False
    End Function

#End Region ' Download

#Region "🔹 csv Functions"

    Private Function CleanupUpdateFile() As Boolean
        Dim fileContent As String = File.ReadAllText(_UpdateFilePath)
        ' Removes double and single quotes and turns every comma into a dot, so decimal commas
        ' become dots; a comma inside a text field also becomes a dot. Fields are separated by
        ' semicolons, so no field boundary changes.
        fileContent = fileContent.Replace("""", "")
        fileContent = fileContent.Replace(",", ".")
        fileContent = fileContent.Replace("'", "")
        File.WriteAllText(_UpdateFilePath, fileContent)
        Return True
    End Function

    Private Function GetDataTable(csvFilePath As String, hasHeaderRow As Boolean) As DataTable
        Dim csvTable As New DataTable
        If Not File.Exists(csvFilePath) Then
            Return csvTable
        End If
        Try
            Using csvReader As New StreamReader(csvFilePath)
                Dim csvLine As String = csvReader.ReadLine()
                If csvLine Is Nothing Then
                    ' An empty file gives a table without columns, which ExecuteUpdate and
                    ' FondsenFixTableToFondsenFix treat as nothing to do.
                    Return New DataTable
                End If
                Dim fields() As String = csvLine.Split(";"c)
                Dim lastIndex As Integer = UBound(fields)
                ' The first line must have at least four fields, otherwise an empty table is
                ' returned.
                If lastIndex < 3 Then
                    Return New DataTable
                End If
                Dim colNumber As Integer = 0
                Dim colName As String = ""
                Dim newRow As DataRow
                Dim colIndex As Integer
                For Each field As String In fields
                    colNumber += 1
                    ' Column names come from "0" plus the number trimmed by Right(2), giving
                    ' Column01, Column02 and so on. CollectFondsNamesToReport filters on Column01,
                    ' and ImportRow matches columns by these names.
                    colName = $"0{colNumber.ToString}"
                    colName = colName.Right(2)
                    colName = $"Column{colName}"
                    csvTable.Columns.Add(New DataColumn(colName, GetType(String)))
                Next
                ' The first column holds the integer id and the last holds the date; every column
                ' in between stays a string.
                csvTable.Columns(0).DataType = GetType(Integer)
                csvTable.Columns(lastIndex).DataType = GetType(DateTime)
                If hasHeaderRow Then
                    ' With a header, the header only sets the column count and the loop starts at
                    ' the first data line. Without one, the first line is read again as data.
                    csvLine = csvReader.ReadLine()
                End If
                colIndex = 0
                While csvLine IsNot Nothing
                    fields = csvLine.Split(";"c)
                    ' Rows without a numeric id or without a parsable date in the last column are
                    ' skipped silently. A line with a different field count than the first line
                    ' raises an exception, which ends reading; the rows loaded so far are
                    ' returned.
                    Dim isValidId As Boolean = fields(0).Length > 0 And IsNumeric(fields(0))
                    Dim isValidDate As Boolean = IsDate(fields(lastIndex))
                    If Not isValidId OrElse Not isValidDate Then
                        csvLine = csvReader.ReadLine()
                        Continue While
                    End If
                    newRow = csvTable.NewRow()
                    newRow(0) = Convert.ToInt32(fields(0))
                    newRow(lastIndex) = Convert.ToDateTime(fields(lastIndex))
                    For colIndex = 1 To UBound(fields) - 1
                        newRow(colIndex) = fields(colIndex)
                    Next
                    csvTable.Rows.Add(newRow)
                    csvLine = csvReader.ReadLine()
                End While
            End Using
        Catch ex As Exception
            Dim methodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim msg As String = $"Fout tijdens fondsen Update ({methodName}). Proces wordt beeindigd."
            HandleException(ex, msg)
        End Try
        Return csvTable
    End Function

    Private Function UpdateFondsenFixTable(updateTable As DataTable, ByRef fondsenFixTable As DataTable) As Boolean
        Dim colCount As Integer = updateTable.Columns.Count
        Dim firstColName As String = updateTable.Columns(0).ColumnName
        Try
            For Each updateRow As DataRow In updateTable.Rows
                Dim idString As String = updateRow(0).ToString
                If Not IsNumeric(idString) Then Continue For
                Dim isFondsenField As Integer = Convert.ToInt32(idString)
                Dim updateDateString As String = updateRow(colCount - 1).ToString
                If Not IsDate(updateDateString) Then Continue For
                Dim updateDate As DateTime = Convert.ToDateTime(updateDateString)
                ' Rows dated after today are skipped for now and will be applied by a later run on
                ' or after that date.
                If updateDate > Today Then Continue For
                ' Builds a DataTable.Select expression such as "Column01 = 42" to find the local
                ' row with the same id.
                Dim filter As String = $"{firstColName} = {isFondsenField}"
                Dim fondsenRow As DataRow = Nothing
                If fondsenFixTable.Columns.Contains(firstColName) Then
                    fondsenRow = fondsenFixTable.Select(filter).FirstOrDefault()
                End If
                ' A row is imported when its id is new locally or when any field differs, the date
                ' included. The old row is removed first, so each id appears only once.
                Select Case fondsenRow Is Nothing OrElse IsDifferentRowContent(fondsenRow, updateRow)
                    Case Is = True
                        If fondsenRow IsNot Nothing Then
                            fondsenFixTable.Rows.Remove(fondsenRow)
                        End If
                        ' ImportRow appends at the end and copies values by column name; order is
                        ' restored by the sort in FondsenFixTableToFondsenFix.
                        fondsenFixTable.ImportRow(updateRow)
                        If Not _updatedIds.Where(Function(updatedId) updatedId = isFondsenField).Any Then
                            _updatedIds.Add(isFondsenField)
                        End If
                End Select
            Next
        Catch ex As Exception
            Dim methodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim msg As String = $"Fout tijdens fondsen Update ({methodName}). Proces wordt beeindigd."
            HandleException(ex, msg)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Compares field by field as strings, so dates are compared in their converted text form; a
    ''' different column count always counts as different.
    ''' </summary>
    Private Function IsDifferentRowContent(localRow As DataRow, remoteRow As DataRow) As Boolean
        Dim colCount As Integer = localRow.ItemArray.Count
        Select Case colCount
            Case Is <> remoteRow.ItemArray.Count : Return True
        End Select
        For x As Integer = 0 To colCount - 1
            Dim localValue As String = Convert.ToString(localRow.ItemArray(x))
            Dim remoteValue As String = Convert.ToString(remoteRow.ItemArray(x))
            Select Case localValue = remoteValue
                Case Is = False : Return True
            End Select
        Next
        Return False
    End Function

    Private Function FondsenFixTableToFondsenFix(dataTable As DataTable) As Boolean
        Dim colCount As Integer = dataTable.Columns.Count
        Select Case colCount
            Case Is = 0 : Return False
        End Select
        Dim firstColName As String = dataTable.Columns(0).ColumnName
        ' Sorting the DefaultView by id and copying it with ToTable gives the id-ordered rows that
        ' are written back.
        dataTable.DefaultView.Sort = $"{firstColName} ASC"
        ' Convert the view to a new sorted DataTable:
        Dim sortedTable As DataTable = dataTable.DefaultView.ToTable()
        Dim fileWriter As New StringBuilder
        For Each row As DataRow In sortedTable.Rows
            Dim x As Integer = -1
            For Each col As DataColumn In sortedTable.Columns
                ' x starts at -1 and is raised before each field is read, so the semicolon goes
                ' before every field but the first.
                If x > -1 Then
                    fileWriter.Append(";"c)
                End If
                x += 1
                Dim fieldValue As String = row(x).ToString
                ' The date column is written back as dd-MM-yyyy through GetDateString, the same
                ' format AddDatesToFondsenFile appends, so FileHasDates recognises it on the next
                ' run.
                If x = colCount - 1 AndAlso IsDate(fieldValue) Then
                    Dim dateValue As DateTime = Convert.ToDateTime(fieldValue)
                    fieldValue = GetDateString(dateValue)
                End If
                fileWriter.Append(fieldValue)
            Next
            fileWriter.AppendLine()
        Next
        Try
            File.WriteAllText(_fondsenFilePath, fileWriter.ToString())
        Catch ex As Exception
            Dim methodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim msg As String = $"Fout tijdens fondsen Update ({methodName}). Proces wordt beeindigd."
            HandleException(ex, msg)
            Return False
        End Try
        Return True
    End Function

    Private Sub CollectFondsNamesToReport(updateTable As DataTable)
        Dim dir As New DirectoryInfo(Pad)
        Try
            For Each subdir As DirectoryInfo In dir.GetDirectories
                Dim assetNummer As String = subdir.Name
                ' Only subfolders with three-character names are scanned; each must hold a file
                ' named after the folder plus "wg.dat".
                If subdir.Name.Length <> 3 Then Continue For
                Dim fileName As String = $"{assetNummer}wg.dat"
                Dim groupPath As String = $"{Pad}{subdir.Name}\{fileName}"
                If Not File.Exists(groupPath) Then Continue For
                ' Skips the first 49 lines; the rest is treated as 30-line records.
                Dim assetLines As List(Of String) = FileToListOfString(groupPath, 50)
                Dim totalLines As Integer = assetLines.Count - 1
                For x As Integer = 0 To totalLines Step 30
                    ' Stops when a record is too short to reach its id line at offset 23.
                    If assetLines.Count <= (x + 23) Then
                        Exit For
                    End If
                    ' Records whose line at offset 1 is not "j" (any case) are ignored.
                    If assetLines.Item(x + 1).ToLower <> "j" Then
                        Continue For
                    End If
                    Dim fondsId As String = assetLines.Item(x + 23)
                    Select Case IsNumeric(fondsId)
                        Case Is = False : Continue For
                    End Select
                    Dim fondsenId As Integer = Convert.ToInt32(fondsId)
                    Select Case _updatedIds.Contains(fondsenId)
                        Case Is = False : Continue For
                    End Select
                    Dim filter As String = $"Column01 = {fondsenId}"
                    ' Every id in _updatedIds came from a row of this same update table, so the
                    ' lookup finds a row; column index 1 holds the name.
                    Dim updateRow As DataRow = updateTable.Select(filter).FirstOrDefault()
                    Dim fondsName As String = Convert.ToString(updateRow(1))
                    If _updatedNames.Contains(fondsName) Then Continue For
                    _updatedNames.Add(fondsName)
                Next x
            Next
        Catch ex As Exception
            Dim methodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim msg As String = $"Fout tijdens fondsen Update ({methodName}). Proces wordt beeindigd."
            HandleException(ex, msg)
        End Try
    End Sub

    Private Function FileToListOfString(filePath As String, nmbLinesToSkip As Integer) As List(Of String)
        Dim myString As New List(Of String)
        Dim lineIndex As Integer = 0
        Using fReader As New StreamReader(filePath)
            While Not fReader.EndOfStream()
                lineIndex += 1
                Dim Line As String = fReader.ReadLine()
                If lineIndex <= (nmbLinesToSkip - 1) Then Continue While
                myString.Add(Line.Replace("""", ""))
            End While
        End Using
        Return myString
    End Function

#End Region ' csv

#Region "🔹 User Interface Functions"

    Private Function ShowFinishedMessage() As Boolean
        Dim msg As New StringBuilder
        ' One name gives the singular heading; 2 to 10 names are all listed; more than 10 shows
        ' the count and only the first 10.
        If _updatedNames.Count = 1 Then
            msg.AppendLine($"Er is zojuist een fonds bijgewerkt.")
        ElseIf _updatedNames.Count <= 10 Then
            msg.AppendLine($"De volgende {_updatedNames.Count} fondsen zijn zojuist bijgewerkt:")
        Else
            msg.AppendLine($"Er zijn zojuist {_updatedNames.Count} fondsen bijgewerkt. Hieronder ziet u de eerste 10.")
        End If
        Dim nmbLines As Integer = If(_updatedNames.Count > 10, 10, _updatedNames.Count)
        For x As Integer = 0 To (nmbLines - 1)
            msg.AppendLine(_updatedNames(x))
        Next
        msg.AppendLine()
        msg.AppendLine("Indien u alles wilt controleren kijk dan bij Sectoren > Controlelijst koppelingen inhoudingen met fondsen.")
        msg.AppendLine()
        msg.AppendLine("Belangrijke wijzigingen leest u in de leesmij.")
        msg.AppendLine("Wilt u de leesmij nu openen?")
        ' The Yes/No answer decides whether OpenReadMeWebPage is called.
        Dim answer As DialogResult = MessageBox.Show(msg.ToString, "Logisal Updater", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        Return answer = DialogResult.Yes
    End Function

    Private Sub OpenReadMeWebPage()
        Dim assemblyVersionYear As String = GetAssemblyVersionYear()
        ' The readme page is picked by the same assembly version year as the download folder.
        Dim readMeWebPage As String = $"https://support.example/leesmij/leesmij-{assemblyVersionYear}/"
        Process.Start(readMeWebPage)
    End Sub

#End Region ' User Interface

#Region "🔹 Data formatting Functions"

    ''' <summary>
    ''' Builds dd-MM-yyyy by prefixing a zero and keeping two characters, so day 5 gives "05" and
    ''' day 12 stays "12"; the year is written unpadded.
    ''' </summary>
    Private Function GetDateString(myDate As DateTime) As String
        Dim dayStr As String = $"0{myDate.Day.ToString}"
        dayStr = dayStr.Right(2)
        Dim monthStr As String = $"0{myDate.Month.ToString}"
        monthStr = monthStr.Right(2)
        Dim yearStr As String = myDate.Year.ToString
        Return $"{dayStr}-{monthStr}-{yearStr}"
    End Function

#End Region ' Data formatting

#End Region ' Functions

End Class
