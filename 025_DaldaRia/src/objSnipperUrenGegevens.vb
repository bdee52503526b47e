''' <summary>
''' One snipper-hours line: five string columns, all Nothing until set.
''' </summary>
Public Class objSnipperUrenGegevens
    Public omschrijving As String
    Public begin As String
    Public bij As String
    Public af As String
    Public cumulatieven As String
End Class
