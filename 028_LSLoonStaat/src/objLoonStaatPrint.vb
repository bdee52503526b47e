''' <summary>
''' Container for one print run: title, print time, employer name and period text, plus the lists
''' and header objects; building one reads the grondslag header file through objGrondSlagHeaders.
''' </summary>
Public Class objLoonStaatPrint

    Public reportTitle As String
    Public printTijd As String
    Public werkGeverNaam As String
    Public periodeString As String

    Public listLoonStaatWerknemer As New List(Of objWerkNemer)
    Public loonCodeHeaders As New obj10LoonCodesHeaders
    Public reserveringHeaders As New objReserveringHeaders
    Public GrondSlagHeaders As New objGrondSlagHeaders
    Public listAlleLoonCodesTotalen As New List(Of objAlleLoonCodesTotalen)

End Class
