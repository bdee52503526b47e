Namespace Data
''' <summary>
''' The active AOF basis record of an employer: the index of its first line in the employer file
''' and the fields EmployerService reads from it.
''' </summary>
Public Class Aof
    Public Property WgLineNumber As Integer
    Public Property Name As String
    Public Property IsActive As Boolean
    Public Property ProductKenmerk As String
    Public Property HoogLaagTarief As String
End Class
End Namespace
