''' <summary>
''' Plain record of ten public String fields plus the sepaOverslaan flag, which starts False unless
''' set.
''' </summary>
Public Class objWerknemerGegevens
    Public nummer, periode, periodeDatum, naam, woonPlaats, iban, bic, bedrag, omschrijving, gemaaktOp As String
    Public sepaOverslaan As Boolean = False
End Class
