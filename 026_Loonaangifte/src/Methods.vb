''' <summary>
''' Looks up the line matching "&lt;elementName&gt;" via ModLA.ZoekInX within z1Value to z2Value,
''' then returns the number between the first "&gt;" and the next "&lt;". A missing line, a missing
''' "&lt;" or non-numeric text gives 0. For example, "&lt;X&gt;12.75&lt;/X&gt;" gives 12.75, or 12
''' when doTruncate is set.
''' </summary>
Public Class Methods
    Public Shared Function GetXmlElementValue(ByVal Ber() As String, ByVal elementName As String, ByVal z1Value As Integer, ByVal z2Value As Integer, ByVal doTruncate As Boolean) As Double
        Dim Z As Integer = ModLA.ZoekInX(ChrW(60) & elementName & ChrW(62), z1Value, z2Value)
        If Z = 0 Then Return 0
        Dim ffVal As String = ""
        Dim ffI As Integer = 0
        Dim ffS As String = Ber(Z)
        ffI = ffS.IndexOf(">")
        ffVal = ffS.Substring(ffI + 1)
        ffI = ffVal.IndexOf("<")
        If ffI < 0 Then Return 0
        ffVal = ffVal.Substring(0, ffI)
        If Not IsNumeric(ffVal) Then Return 0

        Dim dblExcl As Double = Val(ffVal)
        If Not doTruncate Then
            Return dblExcl
        End If

        Return Math.Truncate(dblExcl)
    End Function
End Class
