' Stand-in for ComponentOne C1.C1Zip (C1ZipFile, its Entries and C1ZipEntry). It hands on to
' DotNetZip, so the files are real zip files, encrypted with the password where one is set.
Imports Ionic.Zip

Namespace C1.C1Zip

    Public Class C1ZipFile
        Private _path As String
        Private _batch As ZipFile
        Public Property Password As String
        Public ReadOnly Property Entries As C1ZipEntryCollection

        Public Sub New()
            Entries = New C1ZipEntryCollection(Me)
        End Sub

        ''' <summary>Makes a new, empty zip file at the path, replacing one that is there.</summary>
        Public Sub Create(ByVal fileName As String)
            _path = fileName
            Using z As New ZipFile
                z.Save(fileName)
            End Using
        End Sub

        Public Sub Open(ByVal fileName As String)
            If Not File.Exists(fileName) Then Throw New FileNotFoundException("Zip file not found", fileName)
            _path = fileName
        End Sub

        ''' <summary>Entries added until CloseBatch are written to the file together.</summary>
        Public Sub OpenBatch()
            _batch = ZipFile.Read(_path)
        End Sub

        Public Sub CloseBatch()
            If _batch Is Nothing Then Return
            _batch.Save()
            _batch.Dispose()
            _batch = Nothing
        End Sub

        ''' <summary>Closes the zip file: a batch still open is written; the file is not held open otherwise.</summary>
        Public Sub Close()
            CloseBatch()
        End Sub

        ''' <summary>Runs an action on the open zip: the batch, or the file read and saved again.</summary>
        Friend Sub Change(ByVal action As Action(Of ZipFile))
            If _batch IsNot Nothing Then
                _batch.Password = Password
                action(_batch)
                Return
            End If
            Using z As ZipFile = ZipFile.Read(_path)
                z.Password = Password
                action(z)
                z.Save()
            End Using
        End Sub

        Friend Function Names() As List(Of String)
            Using z As ZipFile = ZipFile.Read(_path)
                Return z.Entries.Where(Function(e) Not e.IsDirectory).Select(Function(e) e.FileName).ToList()
            End Using
        End Function

        ''' <summary>Extracts an entry into the stream with the zip's password; a wrong one throws.</summary>
        Friend Sub ExtractTo(ByVal name As String, ByVal target As Stream)
            Using z As ZipFile = ZipFile.Read(_path)
                If String.IsNullOrEmpty(Password) Then z(name).Extract(target) Else z(name).ExtractWithPassword(target, Password)
            End Using
        End Sub
    End Class

    Public Class C1ZipEntryCollection
        Implements IEnumerable(Of C1ZipEntry)
        Private ReadOnly _zip As C1ZipFile

        Friend Sub New(ByVal zip As C1ZipFile)
            _zip = zip
        End Sub

        ''' <summary>Adds a file, keeping the last pathLevels folders of its path in the entry name.</summary>
        Public Sub Add(ByVal fileName As String, Optional ByVal pathLevels As Integer = 0)
            Dim parts As String() = fileName.Split("\"c, "/"c)
            Dim folder As String = String.Join("/", parts.Skip(Math.Max(0, parts.Length - 1 - pathLevels)).Take(pathLevels))
            _zip.Change(Sub(z) z.AddFile(fileName, folder))
        End Sub

        ''' <summary>Adds the files of a folder that fit the mask, named by their path below the folder.</summary>
        Public Sub AddFolder(ByVal folder As String, ByVal searchPattern As String, ByVal includeSubfolders As Boolean)
            Dim root As String = folder.TrimEnd("\"c, "/"c)
            Dim files As String() = Directory.GetFiles(root, searchPattern, If(includeSubfolders, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly))
            _zip.Change(Sub(z)
                            For Each f As String In files
                                z.AddFile(f, Path.GetDirectoryName(f).Substring(root.Length).Replace("\"c, "/"c).Trim("/"c))
                            Next
                        End Sub)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _zip.Names().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1ZipEntry
            Get
                Return New C1ZipEntry(_zip, _zip.Names()(index))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of C1ZipEntry) Implements IEnumerable(Of C1ZipEntry).GetEnumerator
            Return _zip.Names().Select(Function(n) New C1ZipEntry(_zip, n)).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class C1ZipEntry
        Private ReadOnly _zip As C1ZipFile
        Public ReadOnly Property FileName As String

        Friend Sub New(ByVal zip As C1ZipFile, ByVal name As String)
            _zip = zip
            FileName = name
        End Sub

        ''' <summary>True when the zip's Password opens this entry.</summary>
        Public Function CheckPassword() As Boolean
            Try
                _zip.ExtractTo(FileName, Stream.Null)
                Return True
            Catch ex As BadPasswordException
                Return False
            End Try
        End Function

        Public Sub Extract(ByVal destFileName As String)
            Using ms As Stream = OpenReader()
                Using fs As FileStream = File.Create(destFileName)
                    ms.CopyTo(fs)
                End Using
            End Using
        End Sub

        Public Function OpenReader() As Stream
            Dim ms As New MemoryStream
            _zip.ExtractTo(FileName, ms)
            ms.Position = 0
            Return ms
        End Function
    End Class

End Namespace
