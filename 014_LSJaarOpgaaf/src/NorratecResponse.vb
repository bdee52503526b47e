' Carries a success flag and one list of strings per employee, employer and document field; it
' only stores values and does no parsing or checking of its own.
Imports System.Collections.Generic

Public Class NorratecResponse

    Public Property IsSuccess As Boolean
    ''' <summary>
    ''' Every list property starts as Nothing until it is assigned, because none of them has an
    ''' initializer.
    ''' </summary>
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
