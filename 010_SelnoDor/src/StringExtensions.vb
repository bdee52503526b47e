Imports System.Runtime.CompilerServices

Public Module StringExtensions
    ''' <summary>
    ''' A field as the data files hold it, without its quotes and outer spaces; "" for Nothing.
    ''' </summary>
    <Extension()>
    Public Function Clean(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace(ControlChars.Quote, "").Trim
    End Function
End Module
