' Builds one StpEntry record from an employee string array, an employer string array and a
' two-dimensional slip table, and returns Nothing when the slip has no value at (1, 2) or no
' period range can be found. GetPopulatedStpEntry is the only entry point that fills the record.
' It calls the private helpers, which strip quote characters, map code characters to words, split
' a combined name field at column 10, and compute ratios and wage sums as two-decimal strings.
' Dates pass through StringToDate and DateToString in dd/MM/yyyy form, with 01/01/1900 marking a
' missing or malformed date. GetPeriodDateRange has to succeed before the run start and end dates
' can be clipped to the employment dates.
Imports SelnoDor.GeneralFunctions

Public Class StpEntry

    Property employee_number As String
    Property employee_start As String
    Property employee_end As String
    Property employee_civil_status As String
    Property employee_date_birth As String
    Property employee_date_deceased As String
    Property employee_email As String
    Property employee_gender As String
    Property employee_name_initials As String
    Property employee_name_first As String
    Property employee_name_prefix As String
    Property employee_name_last As String
    Property employee_bsn As String

    Property address_street As String
    Property address_number As String
    Property address_number_suffix As String
    Property address_postal As String
    Property address_city As String
    Property address_country As String

    Property employment_start As String
    Property employment_parttime As String
    Property employment_wage As String
    Property run_period As String
    Property run_year As String
    Property run_date_start As String
    Property run_date_end As String
    Property run_hours As String
    Property run_wage As String
    Property run_parttime As String
End Class


Friend Module StpMethods

    Public Function GetPopulatedStpEntry(employeeNo As String, employee() As String, employer() As String, slip(,) As String) As StpEntry
        ' Without a run period in slip(1, 2) there is nothing to report, so no entry is built and
        ' none of the other fields are read.
        If String.IsNullOrWhiteSpace(slip(1, 2)) Then
            Return Nothing
        End If
        ' Character 1 of employee(11) gives the civil status and character 2 gives the gender,
        ' while employee(2) holds the initials and the name prefix in one field split at column
        ' 10.
        Dim employment_wage = GetEmploymentWage(slip)
        Dim employee_end = GetEmployeeEnd(employee(19))
        Dim employee_civil_status = GetCivilStatus(employee(11))
        Dim employee_date_deceased = GetDateDeceased(employee(19), employee(43))
        Dim employee_gender = GetGender(employee(11))
        Dim employee_name_initials = GetNameInitials(employee(2))
        Dim employee_name_prefix = GetNamePrefix(employee(2))
        Dim employment_parttime = GetEmploymentParttime(employee(93), employer(18))

        ' The run wage is the same value as the employment wage and is not computed separately.
        Dim run_wage = employment_wage
        Dim run_year = GetRunYear()
        Dim dateRange = GetPeriodDateRange(slip(0, 1))
        ' Nothing comes back only for a blank period string or a Nothing WG(21). A period number
        ' outside 1 to 13 gives an empty DateRange, so both dates keep their default values and go
        ' on to the clipping below.
        If dateRange Is Nothing Then
            Return Nothing
        End If

        ' The start is moved forward to employee(14) when employment began inside the period. The
        ' end is pulled back to employee(19) when employment ended inside it.
        Dim run_date_start = GetFixedStartDate(dateRange.StartDate, employee(14))
        Dim run_date_end = GetFixedDateEnd(dateRange.EndDate, employee(19))
        Dim run_hours = getRunHours()
        Dim run_parttime = GetRunParttime()

        ' employee(14) fills both employee_start and employment_start. The address suffix is
        ' always empty, and only the last name is trimmed here.
        Return New StpEntry() With {.employee_number = employeeNo,
            .employee_start = employee(14),
            .employee_end = employee_end,
            .employee_civil_status = employee_civil_status,
            .employee_date_birth = employee(10),
            .employee_date_deceased = employee_date_deceased,
            .employee_email = employee(26),
            .employee_gender = employee_gender,
            .employee_name_initials = employee_name_initials,
            .employee_name_first = employee(30),
            .employee_name_prefix = employee_name_prefix,
            .employee_name_last = employee(1).Trim,
            .employee_bsn = employee(9),
            .address_street = employee(3),
            .address_number = employee(4),
            .address_number_suffix = "",
            .address_postal = employee(5),
            .address_city = employee(6),
            .address_country = employee(7),
            .employment_start = employee(14),
            .employment_parttime = employment_parttime,
            .employment_wage = employment_wage,
            .run_period = slip(1, 2),
            .run_year = run_year,
            .run_date_start = run_date_start,
            .run_date_end = run_date_end,
            .run_hours = run_hours,
            .run_wage = run_wage,
            .run_parttime = run_parttime}
    End Function

    ''' <summary>
    ''' Removes double quotes (Chr(34)) and trims, then rejects anything shorter than the 10
    ''' characters of dd/MM/yyyy and the all-zero date "00/00/0000".
    ''' </summary>
    Private Function GetEmployeeEnd(empLine19 As String) As String
        empLine19 = empLine19.Replace(Chr(34), "").Trim
        If empLine19.Length < 10 Then
            Return ""
        End If
        If empLine19 = "00/00/0000" Then
            Return ""
        End If
        Return empLine19

    End Function

    ''' <summary>
    ''' Reads only the first character of the trimmed code: "1" maps to "single", "2" maps to
    ''' "married", and "0", any other character or an empty code give "".
    ''' </summary>
    Private Function GetCivilStatus(empLine11 As String) As String
        empLine11 = empLine11.Trim
        If empLine11 = "" Then
            Return ""
        End If
        Dim eersteChar = empLine11.Substring(0, 1)
        Select Case eersteChar
            Case "0"
                Return ""
            Case "1"
                Return "single"
            Case "2"
                Return "married"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Returns the cleaned end date only when the sixth semicolon-separated field of empLine43 is
    ''' exactly "31". An empty or all-zero end date gives "" before that field is read.
    ''' </summary>
    Private Function GetDateDeceased(empLine19 As String, empLine43 As String) As String
        Dim eind_datum = If(empLine19, "")
        eind_datum = eind_datum.Replace(Chr(34), "").Trim

        If eind_datum = "00/00/0000" Then
            Return ""
        End If

        If eind_datum.Length = 0 Then
            Return ""
        End If

        ' Check if employee really deceased! (Line 43, String5 = "31")
        Dim uitDienstReden = If(empLine43.Split(";"c)(5), "")

        If "31" <> uitDienstReden Then
            Return ""
        End If

        Return eind_datum

    End Function

    ''' <summary>
    ''' Takes the second character in lower case, so "M" and "m" both give "male" and "V" gives
    ''' "female". Codes shorter than two characters, "o" and any other character give "".
    ''' </summary>
    Private Function GetGender(empLine11 As String) As String
        empLine11 = empLine11.Trim
        If empLine11.Length < 2 Then
            Return ""
        End If

        Dim m_v_o As String = empLine11.Substring(1, 1).ToLower
        Select Case m_v_o
            Case "m"
                Return "male"
            Case "v"
                Return "female"
            Case "o"
                Return ""
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' When the cleaned field is 10 characters or fewer, it is returned whole as the initials. When
    ''' it is longer, the first 9 characters are returned trimmed and GetNamePrefix takes the rest
    ''' from index 10, so character 9 belongs to neither part.
    ''' </summary>
    Private Function GetNameInitials(empLine2 As String) As String
        empLine2 = empLine2.Replace(Chr(34), "").Trim
        If empLine2.Length <= 10 Then
            Return empLine2
        End If
        Return empLine2.Substring(0, 9).Trim
    End Function

    ''' <summary>
    ''' Mirrors GetNameInitials. A field of 10 characters or fewer has no prefix, and a 14-character
    ''' field yields its last 4 characters, trimmed.
    ''' </summary>
    Private Function GetNamePrefix(empLine2 As String) As String
        empLine2 = empLine2.Replace(Chr(34), "").Trim
        If empLine2.Length <= 10 Then
            Return ""
        End If
        Return empLine2.Substring(10).Trim
    End Function

    ''' <summary>
    ''' Both inputs must be numeric. CInt rounds each one to a whole number before the division, so
    ''' contract 32 and norm 40 give 0.8, which is passed on with 2 decimals.
    ''' </summary>
    Private Function GetEmploymentParttime(contractUren As String, normUren As String) As String
        If Not IsNumeric(contractUren) OrElse Not IsNumeric(normUren) Then
            Return ""
        End If
        Return SelnoDor.GeneralFunctions.DoubleToDecs(Val(CInt(contractUren) / CInt(normUren)), 2)
    End Function

    Private Function GetEmploymentWage(slip(,) As String) As String
        ' Line 04 String10
        If UBound(slip) < 4 Then
            Return ""
        End If

        ' UWV extra line provided by SelnoDor
        If If(slip(4, 10), "").Length > 0 Then
            Return slip(4, 10)
        End If

        ' Else compute from slip
        Dim li As Integer
        Dim nrList = UBound(slip)
        Dim lineCount As Integer = 0
        Dim cijferString As String = ""
        Dim cijfer As Integer = 0
        Dim postModel As String = ""
        Dim total As Double = 0
        ' lineCount restarts at 0 on each "EINDESLIP" row. Only rows from the 20th after the start
        ' or after the latest marker are considered.
        For li = 1 To nrList
            lineCount += 1
            If slip(li, 1) = "EINDESLIP" Then
                lineCount = 0
            End If

            If lineCount < 20 Then
                Continue For
            End If

            cijferString = slip(li, 1)
            If Not IsNumeric(If(cijferString, "")) Then
                Continue For
            End If
            cijfer = Convert.ToInt32(cijferString)
            ' Only whole codes from 100 to 199 in column 1 pass. Blank and non-numeric cells are
            ' skipped before conversion.
            If cijfer < 100 Then
                Continue For
            End If
            If cijfer >= 200 Then
                Continue For
            End If

            postModel = SL(li, 5)

            ' The column-5 value for the row must both start and end with "1". A single "1"
            ' satisfies both tests.
            If Not postModel.StartsWith("1") Then
                Continue For
            End If
            If Not postModel.EndsWith("1") Then
                Continue For
            End If

            ' Non-numeric amounts in column 3 are ignored instead of stopping the sum, and with no
            ' matching rows the result is the formatted value of 0.
            If IsNumeric(If(slip(li, 3), "")) Then
                total = total + Val(slip(li, 3))
            End If
        Next

        Return DoubleToDecs(total, 2)
    End Function

    ''' <summary>
    ''' Get the Run Year from the assembly version (YYYY.M.D.H)
    ''' </summary>
    ''' <returns></returns>
    Private Function GetRunYear() As String
        ' The year is the first four characters of the assembly version string. A version shorter
        ' than four characters gives "".
        Dim assemblyString = GetAssemblyVersion()
        If assemblyString.Length < 4 Then
            Return ""
        End If
        Return assemblyString.Substring(0, 4)

    End Function

    ''' <summary>
    ''' Returns in-dienst date filled out if it's later than the periodStartDate, else returns the periodStartDate
    ''' </summary>
    ''' <param name="periodStartDate"></param>
    ''' <param name="inDienstString"></param>
    ''' <returns></returns>
    Private Function GetFixedStartDate(periodStartDate As Date, inDienstString As String) As String
        ' A blank or malformed employment date becomes 01/01/1900, which never beats the period
        ' start, so the period start is returned.
        Dim inDienstDate = StringToDate(inDienstString)
        If inDienstDate > periodStartDate Then
            Return DateToString(inDienstDate)
        End If
        Return DateToString(periodStartDate)
    End Function

    ''' <summary>
    ''' Returns uit-dienst date filled out if it's earlier than the periodEndDate, else returns the periodEndDate
    ''' </summary>
    ''' <param name="periodEndDate"></param>
    ''' <param name="uitDienstString"></param>
    ''' <returns></returns>
    Private Function GetFixedDateEnd(periodEndDate As Date, uitDienstString As String) As String
        Dim uitDienstDate = StringToDate(uitDienstString)
        ' The 1900 date is excluded explicitly, because a missing end date would otherwise always
        ' count as earlier than the period end.
        If uitDienstDate < periodEndDate AndAlso uitDienstDate <> New Date(1900, 1, 1) Then
            Return DateToString(uitDienstDate)
        End If
        Return DateToString(periodEndDate)

    End Function

    ''' <summary>
    ''' Returns the value of SL at (15, 2) unchanged.
    ''' </summary>
    Private Function getRunHours() As String
        Return SL(15, 2)
    End Function

    ''' <summary>
    ''' Returns the value of SL at (15, 3) unchanged.
    ''' </summary>
    Private Function GetRunParttime() As String
        Return SL(15, 3)
    End Function


    Public Function GetPeriodDateRange(periodNumberString As String) As DateRange
        If String.IsNullOrWhiteSpace(periodNumberString) Then
            MsgBox("Periode mist.")
            Return Nothing
        End If
        ' A non-blank but non-numeric period string throws here.
        Dim periodNumber = Convert.ToInt32(periodNumberString)
        Dim wgLine21 = WG(21)
        If WG(21) Is Nothing Then
            Return Nothing
        End If
        Dim eersteChar = wgLine21.Substring(0, 1)

        Dim firstPeriodLine As Byte
        Dim lastPeriodLine As Byte
        If eersteChar = "0" Then
            firstPeriodLine = 40
            lastPeriodLine = 64
        Else
            firstPeriodLine = 10
            lastPeriodLine = 34
        End If
        Dim counter As Integer = 0
        For periodLine = firstPeriodLine To lastPeriodLine Step 2
            counter += 1
            If counter = periodNumber Then
                Dim dateRange As New DateRange()
                dateRange.StartDate = DagenFixToDate(periodLine)
                dateRange.EndDate = DagenFixToDate(periodLine + 1)
                Return dateRange
            End If
        Next

        Return New DateRange()

    End Function

    ''' <summary>
    ''' DagenFix is loaded on first use, when its first entry is still Nothing. Each entry is read
    ''' as day/month, with the year taken from the assembly version, so "05/07" becomes day 5 of
    ''' month 7.
    ''' </summary>
    Private Function DagenFixToDate(lineNumber As Integer) As Date
        If DagenFix(1) = Nothing Then
            LeesDagenFix()
        End If
        Dim myString = DagenFix(lineNumber)
        Dim myYear = CInt(GetAssemblyVersion.Substring(0, 4))
        Dim myMonth = CInt(myString.Split("/")(1))
        Dim myDay = CInt(myString.Split("/")(0))
        Return New Date(myYear, myMonth, myDay)
    End Function

    ''' <summary>
    ''' Expects dd/MM/yyyy. Any string that is not 10 characters long, is the all-zero date or lacks
    ''' exactly two slashes becomes 01/01/1900, and callers compare against that date.
    ''' </summary>
    Private Function StringToDate(stringDate As String) As Date
        If stringDate.Length <> 10 Then
            stringDate = "01/01/1900"
        End If
        If stringDate = "00/00/0000" Then
            stringDate = "01/01/1900"
        End If
        If stringDate.Count(Function(c) c = "/") <> 2 Then
            stringDate = "01/01/1900"
        End If
        Dim splitDate = stringDate.Split("/")
        Dim myDay = Convert.ToInt32(splitDate(0))
        Dim myMonth = Convert.ToInt32(splitDate(1))
        Dim myYear = Convert.ToInt32(splitDate(2))
        Return New Date(myYear, myMonth, myDay)
    End Function

    ''' <summary>
    ''' Each part is padded by prefixing "0" and keeping the last two characters, so day 7 becomes
    ''' "07" and day 12 becomes "012", then "12".
    ''' </summary>
    Private Function DateToString(myDate As Date) As String
        Dim dayString = $"0{myDate.Day}"
        dayString = dayString.Substring(dayString.Length - 2, 2)
        Dim monthString = $"0{myDate.Month}"
        monthString = monthString.Substring(monthString.Length - 2, 2)
        Dim yearString = myDate.Year.ToString
        Return $"{dayString}/{monthString}/{yearString}"
    End Function

End Module

''' <summary>
''' Holds a period's first and last day. Callers treat Nothing differently from an empty DateRange.
''' </summary>
Public Class DateRange
    Property StartDate As Date
    Property EndDate As Date
End Class
