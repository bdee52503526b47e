''' <summary>
''' Holds one employee's payment record as plain strings, including IBAN and BIC. The only
''' non-string field, sepaOverslaan, is False unless a caller sets it.
''' </summary>
Public Class objWerknemerGegevens
    Public nummer As String
    Public periode As String
    Public periodeDatum As String
    Public naam As String
    Public woonPlaats As String
    Public iban As String
    Public bic As String
    Public bedrag As String
    Public omschrijving As String
    Public gemaaktOp As String
    Public sepaOverslaan As Boolean = False
End Class
