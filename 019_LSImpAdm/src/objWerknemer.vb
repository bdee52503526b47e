''' <summary>
''' Holds nummer, naam and nieuwNummer strings plus status flags; nieuw starts True, the other
''' Booleans False.
''' </summary>
Public Class objWerknemer
    Public nummer As String
    Public naam As String

    Public ontslagen As Boolean = False
    Public nieuw As Boolean = True
    Public nieuwNummer As String
    Public geenGeboorteDatum As Boolean = False

    Public userSelected As Boolean = False
End Class
