' Turns an employer's raw field list, from EmployerDal or from a caller's array, into an Employer.
' When an active record with the fixed product code exists, it also builds an Aof. One search in
' Methods.GetActiveProdKenmIdx decides HasAofBasis and also where the Aof fields are read: each
' field sits at the returned base index plus a WgInhoudingen offset. GetAof runs the search again,
' so it can also be called on its own with a field list or array.
Imports SelnoDor.Data
Imports SelnoDor.Dal
Imports SelnoDor.StaticData.Enums

Namespace Services
Public Class EmployerService
    ''' <summary>
    ''' Compared literally and case-sensitively, so the asterisk is part of the code and not a
    ''' wildcard.
    ''' </summary>
    Private Const AofProdKenmerk As String = "WNSWAOBASIS*"
    Private ReadOnly _employerDal As New EmployerDal
    Private ReadOnly _appPath As String = ""

    Public Sub New(ByVal appPath As String)
        _appPath = appPath
    End Sub

    Private Function GetHasAofBasis(ByVal employerData As List(Of String)) As Boolean
        Return Methods.GetActiveProdKenmIdx(employerData, AofProdKenmerk) > -1
    End Function

    Public Function GetEmployer(ByVal employerId As String) As Employer
        Dim rawList As List(Of String) = _employerDal.GetRawEmployer(_appPath, employerId)
        If Not rawList.Any Then Return Nothing

        Return GetEmployerFromList(rawList, employerId)
    End Function

    Private Function GetEmployerFromList(ByVal employerData As List(Of String), ByVal employerId As String) As Employer
        ' Element 0 holds the name, and String.Format turns a Nothing element into an empty string
        ' before Clean. For DAL data, the Any check in GetEmployer keeps this index readable.
        Dim empName As String = StringExtensions.Clean(String.Format("{0}", employerData(0)))
        Dim hasAofBasis As Boolean = GetHasAofBasis(employerData)

        Dim emp As New Employer
        emp.EmployerId = employerId
        emp.Name = empName
        emp.HasAofBasis = hasAofBasis
        ' Without an active basis record the Employer is returned with Aof left unset.
        If Not emp.HasAofBasis Then Return emp

        emp.Aof = GetAof(employerData)
        Return emp
    End Function

    Public Function GetEmployerFromArray(ByVal employerData() As String, ByVal employerId As String) As Employer
        Dim empList As New List(Of String)(employerData)

        Return GetEmployerFromList(empList, employerId)
    End Function

    Public Function GetAof(ByVal employerData As List(Of String)) As Aof
        If Not employerData.Any Then Return Nothing
        If Not GetHasAofBasis(employerData) Then Return Nothing

        Dim foundIdx As Integer = Methods.GetActiveProdKenmIdx(employerData, AofProdKenmerk)

        Dim newAof As New Aof
        Try
            newAof.WgLineNumber = foundIdx
            ' With base index 10, the name is read from element 10 plus the Name offset. An offset
            ' past the end of the list raises an exception, which is reported through ErPres, and
            ' the result is then Nothing instead of a partly filled Aof.
            newAof.Name = StringExtensions.Clean(employerData(foundIdx + WgInhoudingen.Name))
            newAof.IsActive = Methods.GetBoolFromJN(employerData(foundIdx + WgInhoudingen.IsActive))
            newAof.ProductKenmerk = StringExtensions.Clean(employerData(foundIdx + WgInhoudingen.ProductKenmerk))
            newAof.HoogLaagTarief = StringExtensions.Clean(employerData(foundIdx + WgInhoudingen.TariefNaam))
        Catch ex As Exception
            ErModule = "DataClasses - EmployerService - GetAof"
            ErPres()

            Return Nothing
        End Try
        Return newAof
    End Function

    Public Function GetAofFromArray(ByVal employerData() As String) As Aof
        Dim empDataList As New List(Of String)(employerData)

        Return GetAof(empDataList)
    End Function

End Class
End Namespace
