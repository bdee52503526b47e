''' <summary>
''' Carries a result as a success flag plus one list of strings per employee, employer and document
''' field; nothing here pairs the lists by index, and dates, counters and IsJaaropgave are all kept
''' as text.
''' </summary>
Public Class NorratecResponse
    Public Property IsSuccess As Boolean
    Public Property EmpEmail As List(Of String)
    Public Property EmpFirstName As List(Of String)
    Public Property EmpLastName As List(Of String)
    Public Property EmpBirthDate As List(Of String)
    Public Property EmpHashedBsnNr As List(Of String)
    Public Property EmployerName As List(Of String)
    Public Property EmployerLoonhefNr As List(Of String)
    Public Property SelnodorKlantNr As List(Of String)
    Public Property DocPeriod As List(Of String)
    Public Property EmpEmployedSince As List(Of String)
    Public Property DocDate As List(Of String)
    Public Property IsJaaropgave As List(Of String)
    Public Property SlipSerial As List(Of String)
    Public Property FileCounter As List(Of String)
End Class
