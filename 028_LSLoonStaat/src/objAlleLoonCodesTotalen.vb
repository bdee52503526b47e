''' <summary>
''' One wage code in the list of all wage-code totals: printed code, description and amount.
''' </summary>
Public Class objAlleLoonCodesTotalen

    Public code As String
    Public omschrijving As String
    Public bedragTotaal As Double

End Class
