Imports System.IO

Namespace Dal
Public Class SlipDal
    ''' <summary>
    ''' The lines of the slip file &lt;wg&gt;\&lt;wg&gt;SL&lt;wn&gt;.dat under appPath; an empty list
    ''' when the employee has no slips.
    ''' </summary>
    Public Function GetRawSlipsList(ByVal appPath As String, ByVal employerId As String, ByVal employeeId As String) As List(Of String)
        Dim fileName As String = appPath & employerId & "\" & employerId & "SL" & employeeId & ".dat"
        If Not File.Exists(fileName) Then Return New List(Of String)
        Return File.ReadAllLines(fileName).ToList
    End Function
End Class
End Namespace
