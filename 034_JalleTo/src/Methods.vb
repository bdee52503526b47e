' Shared checks on employer and employee data used during a payroll calculation. They validate the
' employer's AOF tariff, with a message when it is not set, and test a calculation row for the
' WNSWAOBASIS* marker. They also read single-character flags from the fixed-position string in
' emp(58).
Imports SelnoDor.Data

Public Class Methods

    ''' <summary>
    ''' Returns True when there is no AOF or it is inactive. It also returns True when the tariff
    ''' name is hoog or laag in any letter case. Any other name shows a message and returns False.
    ''' </summary>
    Public Shared Function IsWaoTarifValidPlusMessage(pad As String, employer As Employer) As Boolean
        If employer.Aof Is Nothing Then
            Return True
        End If

        If employer.Aof.IsActive = False Then
            Return True
        End If

        Select Case employer.AofTarifName.ToLower()
            Case "hoog", "laag"
                Return True
            Case Else
                Dim bericht As String = ""
                bericht &= "Deze berekening kan niet afgemaakt worden, omdat de AOF niet is ingesteld. Ga naar:" & vbCrLf
                bericht &= "Werkgever -> tab Inhoudingen en dubbelklik op de AOF-regel" & vbCrLf
                bericht &= "om het percentage in te stellen."
                MessageBox.Show(bericht, "LogiSal Controle", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
        End Select

    End Function

    Public Shared Function IsWaoBasisLine(wg() As String, rubriekIndex As Integer) As Boolean
        ' Contains matches the marker anywhere in the field, not only as the whole value.
        Return wg(rubriekIndex).Contains("WNSWAOBASIS*")
    End Function

    Public Shared Function IsEmpUitkering(emp() As String) As Boolean
        Dim indexInGeneratiepact As Integer = 23
        Return GetEmployeeSetting(emp, indexInGeneratiepact)
    End Function

    Public Shared Function GetGeneratiePact(emp() As String) As String
        ' Reads the zero-based character 22 of emp(58), so that field must be at least 23
        ' characters long. Unrecognised characters give "0".
        Dim [char] As String = emp(58).Substring(22, 1)
        Select Case [char]
            Case "1"
                Return "80-90-100"
            Case "2"
                Return "70-85-100"
            Case "3"
                Return "60-80-100"
            Case "4"
                Return "80-85-100"
            Case Else
                Return "0"
        End Select
    End Function

    Public Shared Function GetEmployeeSetting(emp() As String, settingNo As Integer) As Boolean
        ' Only the character "1" at the zero-based position counts as True. Any other character,
        ' including a space, gives False.
        Return emp(58).Substring(settingNo, 1) = "1"
    End Function

End Class
