Namespace Data
Public Class Employer
    Public Property EmployerId As String
    Public Property Name As String
    Public Property HasAofBasis As Boolean
    Public Property Aof As Aof
End Class
End Namespace
