''' <summary>
''' One administration (employer) found in last year's folder, with its employees; the wizard
''' steps mark it selected, refused or renumbered.
''' </summary>
Public Class objAdministratie
    Public nummer As String
    Public nieuwNummer As String
    Public directory As String
    Public naam As String
    Public foutMelding As String

    ''' <summary>
    ''' nieuw is True when the number does not exist yet in this year's folder.
    ''' </summary>
    Public nieuw As Boolean = False
    Public geweigerd As Boolean = False
    Public dotNetVersie As Boolean = False
    Public userSelected As Boolean = False

    Public listWerknemers As New List(Of objWerknemer)
End Class
