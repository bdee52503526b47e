''' <summary>
''' Adds a Right extension on strings that returns the last nbrOfChars characters. Empty input, a
''' negative count, or a count at or beyond the length returns the string unchanged, so
''' "abc".Right(2) gives "bc".
''' </summary>
Module StringExtensions
    <System.Runtime.CompilerServices.Extension()>
    Public Function Right(ByVal stringValue As String, ByVal nbrOfChars As Integer) As String
        If stringValue.Length <= 0 Then
            Right = stringValue
        Else
            If nbrOfChars < 0 Then
                Right = stringValue
                Exit Function
            End If

            If nbrOfChars >= stringValue.Length Then
                Right = stringValue
            Else
                Right = stringValue.Substring(stringValue.Length - nbrOfChars)
            End If
        End If
    End Function
End Module
