''' <summary>
''' Holds the UpdateEmail fields as string lists, so one response can carry several values,
''' alongside an IsSuccess flag.
''' </summary>
Public Class UpdateEmailResponse
    Public Property IsSuccess As Boolean
    Public Property EmpEmail As List(Of String)
    Public Property EmpHashedBsnNr As List(Of String)
    Public Property SelnodorKlantNr As List(Of String)
End Class
