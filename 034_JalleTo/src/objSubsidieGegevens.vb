''' <summary>
''' Plain record holding six public String fields with no behaviour; each field stays Nothing until
''' a caller assigns it.
''' </summary>
Public Class objSubsidieGegevens
    Public naam As String
    Public uren As String
    Public jaarLoon As String
    Public leefTijd As String
    Public toetsLoon As String
    Public subsidie As String
End Class
