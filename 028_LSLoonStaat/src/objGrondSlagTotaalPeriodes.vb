''' <summary>
''' Summed grondslag amounts for one periode and loonCode with its omschrijving: a total kostPrijs
''' and ten numbered totals, one per grondslag header.
''' </summary>
Public Class objGrondSlagTotaalPeriodes

    Public periode As String
    Public loonCode As String
    Public omschrijving As String
    Public kostPrijsTotaal As Double
    Public grondSlagTotaal1 As Double
    Public grondSlagTotaal2 As Double
    Public grondSlagTotaal3 As Double
    Public grondSlagTotaal4 As Double
    Public grondSlagTotaal5 As Double
    Public grondSlagTotaal6 As Double
    Public grondSlagTotaal7 As Double
    Public grondSlagTotaal8 As Double
    Public grondSlagTotaal9 As Double
    Public grondSlagTotaal10 As Double

End Class
