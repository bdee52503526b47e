''' <summary>
''' Two plain data holders with public members and no logic. The first holds cost-price details as
''' strings. Norratec holds employee, employer and document details for a slip or annual statement.
''' </summary>
Public Class objKostPrijsGegevens
    Public label, kpomschr, grondSlag, bedrag, percentageAantal As String
End Class

Public Class Norratec

    Public Property EmpEmail As String

    Public Property EmpFirstName As String

    Public Property EmpLastName As String

    Public Property EmpBirthDate As String

    Public Property EmpHashedBsnNr As String

    Public Property EmployerName As String

    Public Property EmployerLoonhefNr As String

    Public Property SelnodorKlantNr As String

    Public Property DocPeriod As String

    Public Property EmpEmployedSince As String

    Public Property DocDate As String

    ''' <summary>
    ''' Marks whether the document is a jaaropgave rather than a periodic slip described by
    ''' DocPeriod.
    ''' </summary>
    Public Property IsJaaropgave As Boolean

    Public Property SlipSerial As String

End Class
