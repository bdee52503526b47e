''' <summary>
''' One row of the payment statement (same class as in 025 and 034, with NettoLoon1 for the
''' duplicate-IBAN check).
''' </summary>
Public Class objWerknemerGegevens
    Public nummer, periode, periodeDatum, naam, woonPlaats, iban, bic, bedrag, omschrijving, gemaaktOp As String
    Public sepaOverslaan As Boolean = False
    ''' <summary>True for the regular net wage row; only those rows are checked for duplicate IBANs.</summary>
    Public NettoLoon1 As Boolean
End Class
