' Helpers that read a flat list of employer fields. One tests a J/N flag. The other finds the
' first active occurrence of a product code and returns the index two places before it, or -1 when
' there is none.
Imports System.Runtime.CompilerServices
Imports System.Security
Imports SelnoDor.StaticData

Public Class Methods
    Public Shared Function GetBoolFromJN(ByVal str As String) As Boolean
        Return str.Clean.ToLower = "j"
    End Function

    Public Shared Function GetActiveProdKenmIdx(ByVal employerData As List(Of String), ByVal productKenmerk As String) As Integer
        Dim data As String = ""

        For i As Integer = 0 To employerData.Count - 1
            data = employerData(i)
            If String.IsNullOrWhiteSpace(data) Then Continue For

            data = data.Clean
            If String.IsNullOrWhiteSpace(data) Then Continue For

            If data <> productKenmerk Then Continue For

            ' Actief?
            data = employerData(i - 1)
            If String.IsNullOrWhiteSpace(data) Then Continue For

            data = data.Clean
            If String.IsNullOrWhiteSpace(data) Then Continue For

            If data.ToLower <> "j" Then Continue For
            ' The active flag sits one element before the code, and the result is two before it.
            ' For a code at index 12 with "j" at index 11, the result is 10. Inactive matches are
            ' skipped and the search goes on.
            Return i - 2
        Next

        ' Meegegeven kenmerk not found
        Return -1
    End Function
End Class
