Namespace Data
''' <summary>
''' Carries an employer ID, an employee ID and a period, each as a string, with no logic of its own.
''' </summary>
Public Class Slip
    Public Property EmployerId As String
    Public Property EmployeeId As String
    Public Property Periode As String
End Class
End Namespace
