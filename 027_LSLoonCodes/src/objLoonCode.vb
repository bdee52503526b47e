''' <summary>
''' Plain data holders for a pay-code printout. objLoonCodesPrint carries the header values, which
''' are the print date, employer and ten bases, and holds the rows as a list of objLoonCode.
''' </summary>
Public Class objLoonCodesPrint
    Public printDatum As String
    Public werkGever As String
    Public grondSlag1 As String
    Public grondSlag2 As String
    Public grondSlag3 As String
    Public grondSlag4 As String
    Public grondSlag5 As String
    Public grondSlag6 As String
    Public grondSlag7 As String
    Public grondSlag8 As String
    Public grondSlag9 As String
    Public grondSlag10 As String
    Public listLoonCodes As New List(Of objLoonCode)
End Class

''' <summary>
''' One printed pay-code row. Every field is a string, and the class performs no conversion or
''' checks.
''' </summary>
Public Class objLoonCode
    Public code As String
    Public omschrijving As String
    Public debet As String
    Public credit As String
    Public FK As String
    Public typering As String
    Public grondSlag As String
    Public w As String
    Public k As String
    Public b As String
    Public ort As String
End Class
