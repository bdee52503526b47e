Imports System.IO

Namespace Dal
Public Class EmployerDal
    ''' <summary>
    ''' The lines of the employer file &lt;id&gt;\&lt;id&gt;wg.dat under appPath; an empty list when
    ''' the employer has no file.
    ''' </summary>
    Public Function GetRawEmployer(ByVal appPath As String, ByVal employerId As String) As List(Of String)
        Dim fileName As String = appPath & employerId & "\" & employerId & "wg.dat"
        If Not File.Exists(fileName) Then Return New List(Of String)
        Return File.ReadAllLines(fileName).ToList
    End Function
End Class
End Namespace
