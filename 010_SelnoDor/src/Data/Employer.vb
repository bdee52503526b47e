Namespace Data
Public Class Employer
    Public Property EmployerId As String
    Public Property Name As String
    Public Property HasAofBasis As Boolean
    Public Property Aof As Aof

    ''' <summary>The tariff name (hoog or laag) of the AOF basis; "" for an employer without one.</summary>
    Public ReadOnly Property AofTarifName As String
        Get
            Return If(Aof Is Nothing, "", Aof.HoogLaagTarief)
        End Get
    End Property
End Class
End Namespace
