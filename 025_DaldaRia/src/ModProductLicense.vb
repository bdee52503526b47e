''' <summary>
''' Turns a license key into a Dutch description of how many employers, and employees per employer,
''' the key allows. GetLicenseText stores the key in the module field first, because the id and
''' quantity lookups read it from there. The key's 16th character picks a license id, and that id
''' maps to both limits.
''' </summary>
Module ModProductLicense
    ''' <summary>
    ''' Set only by GetLicenseText; the private lookups read it, so they depend on that call having
    ''' run first.
    ''' </summary>
    Private _licenseKey As String

    Public Function GetLicenseText(licenseKey As String) As String
        _licenseKey = licenseKey
        Dim _licenseId = GetLicenseId()
        Dim _maxEmployers = GetLicenseNmbrOfEmployers(_licenseId)
        Dim _maxEmployees = GetLicenseNmbrOfEmployees(_licenseId)

        If _maxEmployers = 0 OrElse _maxEmployers = 0 Then
            Return "Ongeldige sleutel."
        Else
            Return $"Licentie voor {_maxEmployers} wgs en {_maxEmployees} wns p/wg."
        End If
    End Function

    Private Function GetLicenseId() As Integer
        ' Zero-based index 15 is the 16th character: A, B and C give ids 11 to 13, a digit gives
        ' its own value, and anything else gives 0. Keys shorter than 16 characters make Substring
        ' throw.
        Select Case _licenseKey.Substring(15, 1) 'kan A, B, C zine....
            Case "A"
                Return 11
            Case "B"
                Return 12
            Case "C"
                Return 13
            Case Else
                ' Mid is one-based, so position 16 reads the same character that Substring checked
                ' above.
                Dim sLicenseId As String = Mid(_licenseKey, 16, 1)

                If IsNumeric(sLicenseId) Then
                    Return Convert.ToInt32(sLicenseId)
                Else
                    Return 0
                End If
        End Select

    End Function

    ''' <summary>
    ''' Ids without a case, such as 0 and 3, yield 0 employers.
    ''' </summary>
    Private Function GetLicenseNmbrOfEmployers(licenseId As Integer) As Integer
        Select Case licenseId
            Case 1
                Return 10
            Case 2, 4
                Return 1
            Case 5
                Return 10
            Case 6
                Return 20
            Case 7
                Return 50
            Case 8
                Return 100
            Case 9
                Return GetMultiUserQuantity(200, 100)
            Case 11, 12, 13
                Return 2
            Case Else
                Return 0
        End Select
    End Function

    Private Function GetLicenseNmbrOfEmployees(licenseId As Integer) As Integer
        Select Case licenseId
            Case 1, 2
                Return 1
            Case 3
                Return 5
            Case 4, 5, 6
                Return 50
            Case 7
                Return 100
            Case 8
                Return 250
            Case 9
                Return GetMultiUserQuantity(1000, 500)
            Case 11
                Return 1
            Case 12
                Return 5
            Case 13
                Return 50
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' The fourth character adds extra quantity only when the third character is 8. For example,
    ''' with 3 as the fourth character, id 9 gives 200 + 3*100 = 500 employers and 1000 + 3*500 =
    ''' 2500 employees.
    ''' </summary>
    Private Function GetMultiUserQuantity(defaultQuantity As Integer, multiplier As Integer) As Integer
        If Mid(_licenseKey, 3, 1) = "8" Then
            Dim userQuantityExtra As Integer = (CInt(Mid(_licenseKey, 4, 1)) * multiplier)
            Return defaultQuantity + userQuantityExtra
        End If

        Return defaultQuantity
    End Function

End Module
