' These helpers keep a text file of open module names, fill the six header/footer slots of an
' array with the office name and program name, and turn entered text or numbers into dates,
' integers, decimals, doubles and booleans. The conversion routines first store their input in
' ErBnaam, and the date routines also store a step number in Fase. On an exception they set
' ErModule, call ErPres and return a fallback such as 0, False or Now instead of rethrowing.
' Number parsing resolves comma and dot separators before calling the framework parsers. Date
' input is padded into fixed-width day-month-year text by FixDatum.
Imports System.Globalization
Imports System.IO
Imports System.Windows.Forms
Imports SelnoDorCustomControls
Imports SelnoDorDataClasses

Partial Public Class GeneralFunctions

#Region "OpenModuleFile"

    ''' <summary>
    ''' A line counts as present when its whole text equals moduleName, ignoring case, so each name
    ''' is added once. Lines are not trimmed here, unlike in RemoveOpenModule, so " Loon" does not
    ''' match "Loon". The file must already exist because the read is not inside a Try.
    ''' </summary>
    Private Shared Sub AddOpenModule(filePath As String, moduleName As String)
        Dim fileLines As List(Of String) = File.ReadAllLines(filePath).ToList()
        Dim line As String = fileLines.Where(Function(x) x.ToLower() = moduleName.ToLower()).FirstOrDefault()

        If line Is Nothing Then
            fileLines.Add(moduleName)
            WriteOpenModulesFile(filePath, fileLines)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the file without any line whose trimmed, lowercased text equals the lowercased
    ''' moduleName, so every duplicate is removed, and blank or whitespace-only lines are dropped as
    ''' well. For example, lines "Loon", "" and " loon " with moduleName "Loon" leave an empty file.
    ''' </summary>
    Private Shared Sub RemoveOpenModule(filePath As String, moduleName As String)
        Dim updatedLines As New List(Of String)
        Dim fileLines As List(Of String) = File.ReadAllLines(filePath).ToList()

        For Each line As String In fileLines
            If line.Length = 0 OrElse line.Trim().Length = 0 OrElse line.ToLower().Trim() = moduleName.ToLower() Then
                Continue For
            End If

            updatedLines.Add(line)
        Next

        WriteOpenModulesFile(filePath, updatedLines)
    End Sub

    ''' <summary>
    ''' Err is filled from the caught exception. Error 57 is cleared and ignored, and error 5 only
    ''' shows the permissions message. Any other error goes to ErPres, and in every case the caller
    ''' continues.
    ''' </summary>
    Private Shared Sub WriteOpenModulesFile(filePath As String, fileLines As List(Of String))
        Try
            File.WriteAllLines(filePath, fileLines)
        Catch ex As Exception
            If Err.Number = 57 Then
                Err.Clear()
                Exit Sub
            End If

            If Err.Number = 5 Then
                ShowPermissionsError()
                Exit Sub
            End If

            ErModule = "GeneralFunctions - SchrijfOpenModuleFix"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The message names the folder in Pad and the version from instellingen so the user can report
    ''' both.
    ''' </summary>
    Private Shared Sub ShowPermissionsError()
        MessageBox.Show($"Error 5. Het programma kan geen data schrijven in de map {Pad}{System.Environment.NewLine}U heeft een rechtenprobleem.{System.Environment.NewLine}Start het systeem opnieuw op.{System.Environment.NewLine}Als dat niet helpt raadpleeg uw systeembeheerder.{System.Environment.NewLine}SelnoDor versie = {instellingen.versieNummer}{System.Environment.NewLine}", "Rechtenprobleem", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#End Region

    ''' <summary>
    ''' Hoofdpagina
    ''' </summary>
    Public Shared Sub GetHeaderFooterGegevens(ByRef data() As String, Optional isSlipFile As Boolean = False)
        ' With the fixed value "21", Kpos ends as 2 and Lpos as 1. This overload therefore always
        ' puts the office name in slot 2 and the program name in slot 1.
        Dim strPos As String = "21"   '2: header links
        '                             '1: header rechts
        Dim LogiSign As String = "SelnoDor® Salaris"
        Try
            ' Val reads only the leading digit. A digit outside 1 to 6, or a non-digit, which Val
            ' turns into 0, falls back to slot 2.
            If Len(strPos) >= 1 Then                   'positie header links
                Kpos = Val(Microsoft.VisualBasic.Left(strPos, 1))
                If Val(Microsoft.VisualBasic.Left(strPos, 1)) < 1 Or Val(Microsoft.VisualBasic.Left(strPos, 1)) > 6 Then Kpos = 2
            Else
                Kpos = 2
            End If
            ' The right-hand position is read only when strPos has exactly two characters,
            ' otherwise slot 1 is used.
            If Len(strPos) = 2 Then                  'positie header rechts
                Lpos = Val(Microsoft.VisualBasic.Right(strPos, 1))
                If Val(Microsoft.VisualBasic.Right(strPos, 1)) < 1 Or Val(Microsoft.VisualBasic.Right(strPos, 1)) > 6 Then Lpos = 1
            Else
                Lpos = 1
            End If
            ' For example, "33" gives Kpos = Lpos = 3, and both are reset to the default pair 2
            ' and 1.
            If Kpos = Lpos Then
                Kpos = 2
                Lpos = 1     'Voorkom gebruik zelfde regel
            End If

            ' The array must reach index 6. Index 0 is never touched, and slots 1 to 6 start as a
            ' single space.
            For r As Integer = 1 To 6
                data(r) = " "
            Next

            ' Unlike the other overload, demo mode here does not return early. Slots Kpos and Lpos
            ' are then overwritten with the real names and the remaining four keep "DEMONSTRATIE".
            If DemoVersie Then
                For r As Integer = 1 To 6    'demo
                    data(r) = "DEMONSTRATIE"
                Next
            End If

            ' A failure inside this inner block only clears Oude and leaves data partly filled,
            ' without calling ErPres.
            Try
                data(Kpos) = instellingen.naamKantoor  'naam kantoor
                ' A "1" in character 12 of WG(40) hides the office name on payslips, and
                ' one in character 13 hides it elsewhere. Characters 14 and 15 do the same for the
                ' program name. "<> Nothing" is also False for an empty string.
                If WG(40) <> Nothing Then
                    Dim temp As String = WG(40)
                    If temp.Length >= 12 Then
                        If temp.Substring(11, 1) = "1" And isSlipFile Then
                            data(Kpos) = ""
                        ElseIf Not isSlipFile And temp.Length > 12 AndAlso temp.Substring(12, 1) = "1" Then
                            data(Kpos) = ""
                        End If
                    End If
                End If
                If LogiSign = "" Then
                    LogiSign = "SelnoDor® Salaris"     'naam programma
                End If
                data(Lpos) = LogiSign
                If WG(40) <> Nothing Then
                    Dim temp As String = WG(40)
                    If temp.Length >= 14 Then
                        If isSlipFile And temp.Substring(13, 1) = "1" Then
                            data(Lpos) = ""
                        ElseIf Not isSlipFile And temp.Substring(14, 1) = "1" Then
                            data(Lpos) = ""
                        End If
                    End If
                End If
            Catch ex As Exception
                Oude = ""
            End Try
        Catch ex As Exception
            ErModule = "GeneralFunctions - GetHeaderFooterGegevens"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same slot logic as the overload above, but the caller supplies the position code and the
    ''' program name, and a licence check can stop the method before any name is written.
    ''' </summary>
    Public Shared Sub GetHeaderFooterGegevens(ByRef data() As String, strPos As String, LogiSign As String, Optional isSlipFile As Boolean = False)
        Try
            If Len(strPos) >= 1 Then                   'positie header links
                Kpos = Val(Microsoft.VisualBasic.Left(strPos, 1))
                If Val(Microsoft.VisualBasic.Left(strPos, 1)) < 1 Or Val(Microsoft.VisualBasic.Left(strPos, 1)) > 6 Then Kpos = 2
            Else
                Kpos = 2
            End If
            If Len(strPos) = 2 Then                  'positie header rechts
                Lpos = Val(Microsoft.VisualBasic.Right(strPos, 1))
                If Val(Microsoft.VisualBasic.Right(strPos, 1)) < 1 Or Val(Microsoft.VisualBasic.Right(strPos, 1)) > 6 Then Lpos = 1
            Else
                Lpos = 1
            End If
            If Kpos = Lpos Then
                Kpos = 2
                Lpos = 1     'Voorkom gebruik zelfde regel
            End If

            For r As Integer = 1 To 6
                data(r) = " "
            Next

            ' Without kleineLicentie, only demo mode blanks the header. With it, a WgNr that
            ' differs from kleineLicentie fills all six slots with "DEMONSTRATIE" and returns, so
            ' neither the office name nor the program name appears.
            If instellingen.kleineLicentie = Nothing Then
                If DemoVersie Then
                    For s As Integer = 1 To 6   'Demoversie
                        data(s) = "DEMONSTRATIE"
                    Next
                    Exit Sub
                End If
            Else
                If WgNr <> instellingen.kleineLicentie Then
                    For s As Integer = 1 To 6   'Demoversie
                        data(s) = "DEMONSTRATIE"
                    Next
                    Exit Sub
                End If
            End If

            data(Kpos) = instellingen.naamKantoor  'naam kantoor
            If WG(40) <> Nothing Then
                Dim temp As String = WG(40)
                If temp.Length >= 12 Then
                    If isSlipFile And temp.Substring(11, 1) = "1" Then
                        data(Kpos) = ""
                    ElseIf Not isSlipFile And temp.Length > 12 AndAlso temp.Substring(12, 1) = "1" Then
                        data(Kpos) = ""
                    End If
                End If
            End If
            ' An empty LogiSign from the caller falls back to the default program name.
            If LogiSign = "" Then
                LogiSign = "SelnoDor® Salaris"     'naam programma
            End If
            data(Lpos) = LogiSign
            If WG(40) <> Nothing Then
                Dim temp As String = WG(40)
                ' Payslips test character 14 of WG(40), other output tests character 15. The extra
                ' length check keeps Substring(14, 1) from running past a 14-character string.
                If temp.Length >= 14 Then
                    If isSlipFile And temp.Substring(13, 1) = "1" Then
                        data(Lpos) = ""
                    ElseIf Not isSlipFile And temp.Length > 14 AndAlso temp.Substring(14, 1) = "1" Then
                        data(Lpos) = ""
                    End If
                End If
            End If
        Catch ex As Exception
            ErModule = "GeneralFunctions - GetHeaderFooterGegevens"
            ErPres()
        End Try
    End Sub

#Region "Conversions"

    Public Shared Function Afronden(ByVal value As String, ByVal aantalDecimalen As Integer) As Double
        Try
            ErBnaam = value
            value = value.Replace(",", ".")
            If Application.CurrentCulture.NumberFormat.NumberDecimalSeparator = "," Then
                value = value.Replace(".", ",")
            End If
            Return Math.Round(Convert.ToDouble(value), aantalDecimalen, MidpointRounding.AwayFromZero)
        Catch ex As Exception
            ErModule = "GeneralFunctions - Afronden"
            ErPres()
            ' The fallback reads the already converted string with Val. Val stops at the first
            ' character that cannot be part of a dot-decimal number.
            Return Val(value)
        End Try
    End Function

    ''' <summary>
    ''' Same rounding rule as the string overload, applied directly. Any exception yields 0.
    ''' </summary>
    Public Shared Function Afronden(ByVal value As Double, ByVal aantalDecimalen As Integer) As Double
        Try
            ErBnaam = value.ToString()
            Return Math.Round(value, aantalDecimalen, MidpointRounding.AwayFromZero)
        Catch ex As Exception
            ErModule = "GeneralFunctions - Afronden"
            ErPres()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Checkt invoer en fix datum
    ''' </summary>
    Private Shared Function CheckInvoer(ByRef value As String, ByVal mask As String) As Boolean
        Try
            Fase = 0
            ErBnaam = value
            If value.Trim.Length = 0 Then Return False
            If value.Replace(" ", "") = "//" Then Return False
            Dim temp As Integer
            If Integer.TryParse(value.Replace("-", "").Replace("/", ""), temp) = False Then Return False

            If FixDatum(value, mask) = False Then Return False

            Return True
        Catch ex As Exception
            ErModule = "GeneralFunctions - Checkinvoer"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Parsing uses the nl-NL culture, so the day comes before the month. With mask "00/00", input
    ''' "5-3" becomes "5-3-" plus instellingen.boekJaar and is read as 5 March of that year.
    ''' </summary>
    Public Shared Function ConvertToDate(ByVal value As String, ByRef datumAsDate As Date, Optional mask As String = "00/00/0000", Optional returnMessage As Boolean = False, Optional message As String = "") As Boolean
        Dim cl As CultureInfo = CultureInfo.CreateSpecificCulture("nl-NL")
        Dim dtfi As DateTimeFormatInfo = New DateTimeFormatInfo()
        Try
            Fase = 0
            ErBnaam = value
            If mask = "00/00" Then value = value & "-" & instellingen.boekJaar

            dtfi.ShortDatePattern = "dd/MM/yyyy"
            dtfi.DateSeparator = "/"

            If Date.TryParse(value, cl, DateTimeStyles.None, datumAsDate) Then
                datumAsDate = Convert.ToDateTime(value, dtfi)
                Return True
            End If

            ' The message is shown only when asked for; an empty message falls back to a default
            ' text.
            If returnMessage = True Then
                If message.Length = 0 Then message = "Geen geldige datum"
                MessageBox.Show(message, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Return False
        Catch ex As Exception
            ErModule = "GeneralFunctions - ConvertToDate"
            ErPres()
            ' A date a thousand years back from now marks a failed conversion, so callers cannot
            ' mistake it for a real entry.
            datumAsDate = Now.AddYears(-1000)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converteer een string naar een integer
    ''' </summary>
    Public Shared Function ConvertToInt32(ByVal value As String) As Int32
        ConvertToInt32 = 0
        Dim tmpValue As Int32 = 0

        ErBnaam = value
        Try
            If value = "" Then Return 0
            If value = Nothing Then Return 0


            If value.IndexOf(".") = 0 Then value = "0" & value
            value = value.Replace(",", ".")
            If Not value.IndexOf(".") = -1 Then
                value = value.Substring(0, value.IndexOf("."))
            End If
            If Int32.TryParse(value, tmpValue) Then
                Return tmpValue
            Else
                Return 0
            End If
        Catch ex As Exception
            ErModule = "GeneralFunctions - ConvertToInt32"
            ErPres()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The double is formatted with the current culture and cut at its separator, so 7.99 gives 7
    ''' and -7.99 gives -7. Values too large for Int32, or printed in exponent form such as "1E+20",
    ''' fail TryParse and return 0.
    ''' </summary>
    Public Shared Function ConvertToInt32(ByVal value As Double) As Int32
        Try
            ErBnaam = value.ToString()
            Dim valueStr As String = value.ToString()

            valueStr = valueStr.Replace(",", ".")
            If Not valueStr.IndexOf(".") = -1 Then
                valueStr = valueStr.Substring(0, valueStr.IndexOf("."))
            End If
            Dim tmpValue As Int32
            If Int32.TryParse(valueStr, tmpValue) Then
                Return tmpValue
            Else
                Return 0
            End If
        Catch ex As Exception
            ErModule = "GeneralFunctions - ConvertToInt32"
            ErPres()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same truncation as the Double overload. Decimal.ToString never uses exponent form, so only
    ''' values outside the Int32 range fall back to 0.
    ''' </summary>
    Public Shared Function ConvertToInt32(ByVal value As Decimal) As Int32
        Try
            ErBnaam = value.ToString()
            Dim valueStr As String = value.ToString()

            valueStr = valueStr.Replace(",", ".")
            If Not valueStr.IndexOf(".") = -1 Then
                valueStr = valueStr.Substring(0, valueStr.IndexOf("."))
            End If
            Dim tmpValue As Int32
            If Int32.TryParse(valueStr, tmpValue) Then
                Return tmpValue
            Else
                Return 0
            End If
        Catch ex As Exception
            ErModule = "GeneralFunctions - ConvertToInt32"
            ErPres()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Only "1", "ja" and "true", in any letter case, give True. Nothing, an empty string and any
    ''' other text, including " ja" with a space, give False.
    ''' </summary>
    Public Shared Function ConvertToBoolean(ByVal value As String) As Boolean
        Try
            ErBnaam = value
            If value = Nothing Then Return False
            If value = "1" Then Return True
            If value.ToLower() = "ja" Then Return True
            If value.ToLower() = "true" Then Return True
            Return False
        Catch ex As Exception
            ErModule = "GeneralFunctions - ConvertToBoolean"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only 1 counts as True; 0 and every other value give False.
    ''' </summary>
    Public Shared Function ConvertToBoolean(ByVal value As Integer) As Boolean
        Try
            ErBnaam = value.ToString()
            If value = 1 Then
                Return True
            ElseIf value = 0 Then
                Return False
            Else
                Return False
            End If
        Catch ex As Exception
            ErModule = "GeneralFunctions - ConvertToBoolean"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' TryParse, using the current culture, only decides whether the input is accepted. The value
    ''' returned comes from Convert.ToDecimal on the string after dots become commas, when
    ''' decimalSeperator is a comma.
    ''' </summary>
    Public Shared Function ConvertToDecimal(ByVal value As String) As Decimal
        Try
            ErBnaam = value
            If value = "" Then Return 0
            If value.IndexOf(".") = 0 Then value = "0" & value
            Dim tmpValue As Decimal
            If Decimal.TryParse(value, tmpValue) Then
                'korrekt
            Else
                MessageBox.Show("Geen nummerieke waarde.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return 0
            End If
            If decimalSeperator = "," Then
                value = value.Replace(".", ",")
            End If
            Return Convert.ToDecimal(value)
        Catch ex As Exception
            ErModule = "GeneralFunctions - ConvertToDecimal"
            ErPres()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' ErBnaam also records WgNr and EmpNr, so an error report shows which employer and employee
    ''' the value came from. The forms "0.-" and any four-character text starting "0.-" are read as
    ''' 0, and "-.5" becomes "-0.5".
    ''' </summary>
    Public Shared Function ConvertToDouble(ByVal value As String) As Double
        Try
            ErBnaam = "Wg " & WgNr & " Emp " & EmpNr & " Value " & value.ToString()
            If value.Trim() = "" Then Return 0
            If value = "0.-" Then value = "0"
            If value.Length = 4 Then
                If value.Substring(0, 3) = "0.-" Then value = "0"
            End If
            If value.IndexOf(".") = 0 Then value = "0" & value
            If value.IndexOf("-.") = 0 Then
                value = "-0." & value.Substring(2)
            End If
            ' When both separators occur, whichever comes last is taken as the decimal point and
            ' the other is removed. "1.234,56" becomes "1234,56", and "1,234.56" becomes
            ' "1234.56".
            If Not value.IndexOf(",") = -1 And Not value.IndexOf(".") = -1 Then
                If value.LastIndexOf(",") > value.LastIndexOf(".") Then
                    value = value.Replace(".", "")
                Else
                    value = value.Replace(",", "")
                End If
            End If
            Dim tmpValue As Double
            If Double.TryParse(value, tmpValue) Then
                'korrekt
            Else
                MessageBox.Show("Geen nummerieke waarde.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return 0
            End If
            ' As in ConvertToDecimal, the value returned comes from the separator-adjusted string,
            ' not from the TryParse check above.
            If decimalSeperator = "," Then
                value = value.Replace(".", ",")
            End If
            Return Convert.ToDouble(value)
        Catch ex As Exception
            ErModule = "GeneralFunctions - ConvertToDouble"
            ErPres()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Writes the Wlk values for the current WgNr and EmpNr to their own file.
    ''' </summary>
    Public Shared Sub SchrijfLooncodesWn()
        Try
            ErBnaam = ""
            Fase = 0
            ' Pad must end with a separator. Employer 12 and employee 7 give Pad &
            ' "12\12LK7.dat", and that folder must exist.
            ErBnaam = Pad & WgNr & "\" & WgNr & "LK" & EmpNr & ".dat"
            ' ErBnaam holds the file path, so a failed open or write is reported with that path.
            ' The Using block closes the file even when writing throws.
            Using s As New StreamWriter(ErBnaam)
                ' This writes 60 quoted lines: row 1, then row 2 of Wlk, for each
                ' code from 1 to 30. The array must reach (2, 30), and an existing file is
                ' overwritten.
                For l As Integer = 1 To 30
                    s.Write(Chr(34) & Wlk(1, l) & Chr(34) & System.Environment.NewLine)
                    s.Write(Chr(34) & Wlk(2, l) & Chr(34) & System.Environment.NewLine)
                Next
                s.Flush()
            End Using
        Catch ex As Exception
            ErModule = "GeneralFunctions - SchrijfLooncodesWn"
            ErPres()
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Fixt datum voor Date.TryParse
    ''' </summary>
    Private Shared Function FixDatum(ByRef datum As String, Optional mask As String = "00/00/0000") As Boolean
        Dim sTemp As String = ""
        Try
            Fase = 5
            ErBnaam = datum
            datum = datum.Replace("/", "-")

            Fase = 7
            If datum.IndexOf(" ") <> -1 Then
                datum = datum.Substring(0, datum.IndexOf(" "))
            End If

            If mask = "00/00/0000" Then
                Fase = 9
                ' A first dash at index 0 or 1 means a one-digit day, which gets a leading zero.
                ' "1-2-..." starts as "01-".
                If datum.IndexOf("-") < 2 Then
                    sTemp = "0" & datum.Substring(0, 1) & "-"
                Else
                    sTemp = datum.Substring(0, 3)
                End If
                Fase = 11
                ' If the two characters after the first dash already contain a dash, the month has
                ' one digit and is padded. "1-2-..." continues as "01-02-".
                If (datum.Substring(datum.IndexOf("-") + 1, 2)).IndexOf("-") <> -1 Then
                    sTemp = sTemp & "0" & datum.Substring(datum.IndexOf("-") + 1, 1) & "-"
                Else
                    sTemp = sTemp & (datum.Substring(datum.IndexOf("-") + 1, 3))
                End If
                Fase = 15
                ' The last segment is measured together with its dash, so "-24" has length 3 and
                ' the year becomes "20" followed by the last two characters, giving "2024".
                If datum.Substring(datum.LastIndexOf("-")).Length < 4 Then
                    sTemp = sTemp & "20" & datum.Substring(datum.Length - 2)
                Else
                    sTemp = sTemp & datum.Substring(datum.Length - 4)
                End If
            ElseIf mask = "00/00" Then
                Fase = 17
                If datum.IndexOf("-") < 2 Then
                    sTemp = "0" & datum.Substring(0, 1) & "-"
                Else
                    sTemp = datum.Substring(0, 3)
                End If
                Fase = 19
                ' Here the month is padded when the text after the last dash is shorter than two
                ' characters. "1-2" gives "01-02".
                If datum.Substring(datum.LastIndexOf("-") + 1).Length < 2 Then
                    sTemp = sTemp & "0" & datum.Substring(datum.IndexOf("-") + 1, 1)
                Else
                    sTemp = sTemp & datum.Substring(datum.IndexOf("-") + 1, 2)
                End If
            End If
            ' With any mask other than the two handled above, sTemp is still empty. datum becomes
            ' empty and the method still returns True.
            Fase = 31
            datum = sTemp
            Fase = 33
            Return True
        Catch ex As Exception
            ErModule = "GeneralFunctions - FixDatum"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts datum to regional settings
    ''' </summary>
    Private Shared Function Date2RegionalSettings(ByRef datum As String) As Boolean
        Dim dtfi As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
        Try
            Fase = 0
            ErBnaam = datum
            Select Case dtfi.ShortDatePattern.ToUpper
                Case "M/D/YYYY", "M-D-YYYY", "MM/DD/YYYY", "MM-DD-YYYY"
                    datum = datum.Substring(3, 2) & "/" & datum.Substring(0, 2) & "/" & datum.Substring(6, 4)
                Case "YYYY/MM/DD", "YYYY-MM-DD"
                    datum = datum.Substring(6, 4) & "/" & datum.Substring(3, 2) & "/" & datum.Substring(0, 2)
                Case "YYYY/DD/MM", "YYYY-DD-MM"
                    datum = datum.Substring(6, 4) & "/" & datum.Substring(0, 2) & "/" & datum.Substring(3, 2)
            End Select
            Return True
        Catch ex As Exception
            ErModule = "GeneralFunctions - Date2RegionalSettings"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Setting the function result to Now first means a failed conversion, whose Catch has no
    ''' Return, gives the current date and time instead of a default date.
    ''' </summary>
    Public Shared Function CDatum(ByVal DdMmJjjj As String, Optional ByVal mask As String = "00/00/0000") As Date

        CDatum = Now
        Dim dtfi As DateTimeFormatInfo
        Try
            ErBnaam = DdMmJjjj
            dtfi = New DateTimeFormatInfo()
            ' Unlike ConvertToDate, this also accepts the "00-00" mask before adding the booking
            ' year from instellingen.
            If mask = "00/00" Or mask = "00-00" Then DdMmJjjj = DdMmJjjj & "-" & instellingen.boekJaar
            dtfi.ShortDatePattern = "dd/MM/yyyy"
            dtfi.DateSeparator = "/"
            Return Convert.ToDateTime(DdMmJjjj, dtfi)
        Catch ex As Exception
            ErModule = "ModAltijd - CDatum"
            ErBnaam = DdMmJjjj
            ErPres()
        End Try
    End Function

    ''' <summary>
    ''' Parses with the nl-NL culture, so the day is read before the month. Failures only return
    ''' False and are never passed to ErPres.
    ''' </summary>
    Public Shared Function IsDatum(ByVal value As String) As Boolean
        Dim datum As Date
        Dim cl As CultureInfo = CultureInfo.CreateSpecificCulture("nl-NL")
        Try
            Fase = 0
            ErBnaam = value
            Return DateTime.TryParse(value, cl, DateTimeStyles.None, datum)
        Catch ex As Exception
            ErModule = "ModAltijd - IsDatum"
            ErBnaam = value
            Return False
        End Try
    End Function

End Class
