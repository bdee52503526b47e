''' <summary>
''' One mutation line: periode, datum, loonCode, omschrijving, bedrag and aantalPercentage.
''' </summary>
Public Class objMutaties

    Public periode As String
    Public datum As String
    Public loonCode As String
    Public omschrijving As String
    Public bedrag As Double
    Public aantalPercentage As Double

End Class
