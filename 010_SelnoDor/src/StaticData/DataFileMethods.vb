' Reads fixed settings from text files and from WG. GetFixValue maps a fix type to a file and a
' value type to a line, GetLineFromFile reads that line, and the Int and Dbl wrappers convert the
' text with 0 as fallback. GetWgValue scans WG in records of thirty entries. A missing file, line
' or matching record yields "" or 0.
Imports System.IO

Namespace StaticData
    Public Class DataFileMethods

        ''' <summary>
        ''' Line numbers are 1-based: in a three-line file, 3 returns lines(2) and 4 returns "". A
        ''' line number of zero or less gives a negative index. The exception that raises is caught,
        ''' as is any read error, and both yield "".
        ''' </summary>
        Private Shared Function GetLineFromFile(filePath As String, lineNumber As Integer) As String
            If File.Exists(filePath) Then
                Try
                    Dim lines() As String = File.ReadAllLines(filePath)

                    If lineNumber > lines.Length Then
                        Return ""
                    End If

                    Dim index As Integer = lineNumber - 1
                    Return lines(index)
                Catch ex As Exception
                    Return ""
                End Try
            Else
                Return ""
            End If
        End Function

        Public Shared Function GetFixValueInt(fixType As Enums.FixTypes, fixValueType As Enums.FixValueTypes) As Integer
            Dim resultString As String = GetFixValue(fixType, fixValueType)

            If resultString = "" OrElse Not IsNumeric(resultString) Then
                Return 0
            Else
                Return Convert.ToInt32(resultString)
            End If
        End Function

        ''' <summary>
        ''' Val always uses a period as decimal separator, so "12.5" gives 12.5 whatever the current
        ''' culture.
        ''' </summary>
        Public Shared Function GetFixValueDbl(fixType As Enums.FixTypes, fixValueType As Enums.FixValueTypes) As Double
            Dim resultString As String = GetFixValue(fixType, fixValueType)
            If resultString = "" OrElse Not IsNumeric(resultString) Then
                Return 0
            Else
                Return Val(resultString)
            End If
        End Function

        Public Shared Function GetFixValue(fixType As Enums.FixTypes, fixValueType As Enums.FixValueTypes) As String
            Dim fileName As String = ""
            Dim lineNumber As Integer

            ' Only AlgPercFix and the fixed employer percentage map to a file; every other type returns "".
            Select Case fixType
                Case Enums.FixTypes.AlgPercFix, Enums.FixTypes.WgVastPercentage
                    fileName = Pad & "algperc.fix"
                Case Else
                    Return ""
            End Select

            ' The enum's numeric value is the line that is read, so a member with value 3 returns
            ' the file's third line.
            lineNumber = Convert.ToInt32(fixValueType)

            Return GetLineFromFile(fileName, lineNumber)
        End Function

        Public Shared Function GetWgValue(wgProdKenmerk As Enums.WgProductKenmerk, requestedInhouding As Enums.WgInhoudingen) As String
            ' haal uit Waarden.DB de juiste waarde voor het Werkloosheidsgedeelte inkomensvoorziening of Werkloosheidsgedeelte Nabetaling
            Dim pointer As Integer
            Dim indicator As Integer
            Dim wgProdKen As String = ""

            Select Case wgProdKenmerk
                Case Enums.WgProductKenmerk.WaoBasis
                    wgProdKen = "WNSWAOBASIS*"
                Case Else
                    ' verwijst naar niet geimplementeerd ProductKenmerk
                    Return ""
            End Select

            ' zoek eerste ProductKenmerk
            ' verhoog teller met volgende ProductKenmerk, tot maximum aantal bereikt is
            For pointer = 50 To UBound(WG) Step 30
                ' Records start at index 50 and lie thirty entries apart. Offset 1 must be "J" and
                ' offset 2 must equal wgProdKen, which is compared with plain equality, so its
                ' asterisk is matched literally.
                indicator = pointer + 2

                If WG(indicator) = wgProdKen AndAlso WG(pointer + 1) = "J" Then
                    ' The enum's numeric value is an offset into the first matching record. For a
                    ' record at 80 and a value of 5, WG(85) is returned, and later records are not
                    ' examined.
                    indicator = pointer + requestedInhouding
                    Return WG(indicator)
                End If
            Next

            Return String.Empty
        End Function
    End Class
End Namespace
