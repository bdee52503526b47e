''' <summary>
''' Bundles one EmpEmail, EmpHashedBsnNr and SelnodorKlantNr value, each a single string, with no
''' validation.
''' </summary>
Public Class UpdateEmail
    Public Property EmpEmail As String
    Public Property EmpHashedBsnNr As String
    Public Property SelnodorKlantNr As String
End Class
