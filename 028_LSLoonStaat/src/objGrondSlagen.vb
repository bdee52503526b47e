''' <summary>
''' One grondslag line for a periode and loonCode: kostPrijs plus ten numbered amounts lining up
''' with the ten grondslag headers, and the Emp and Naam values of the row.
''' </summary>
Public Class objGrondSlagen

    Public periode As String
    Public loonCode As String
    Public omschrijving As String       'Omschrijving van het Grondslagbedrag(s)
    Public kostPrijs As Double
    Public grondSlag1 As Double
    Public grondSlag2 As Double
    Public grondSlag3 As Double
    Public grondSlag4 As Double
    Public grondSlag5 As Double
    Public grondSlag6 As Double
    Public grondSlag7 As Double
    Public grondSlag8 As Double
    Public grondSlag9 As Double
    Public grondSlag10 As Double

    Public Emp As String
    Public Naam As String

End Class
