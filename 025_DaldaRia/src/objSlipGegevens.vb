''' <summary>
''' One slip line made of string columns, plus printVet, which is False by default.
''' </summary>
Public Class objSlipGegevens
    Public omschrijving As String
    Public heffingsLoon As String
    Public grondslag As String
    Public percentageOfAantal As String
    Public brutoNetto As String
    Public printVet As Boolean = False
End Class
