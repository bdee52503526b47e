''' <summary>
''' Column captions for an obj10LoonCodes row: one for the periode and one for each of its ten
''' numbered amounts.
''' </summary>
Public Class obj10LoonCodesHeaders

    Public periodeHeader As String
    Public loonCode1Header As String
    Public loonCode2Header As String
    Public loonCode3Header As String
    Public loonCode4Header As String
    Public loonCode5Header As String
    Public loonCode6Header As String
    Public loonCode7Header As String
    Public loonCode8Header As String
    Public loonCode9Header As String
    Public loonCode10Header As String


End Class
