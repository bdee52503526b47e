''' <summary>
''' The payment statement of one run: employer header, the chosen period or date range, the rows
''' collected from the slip files and the totals per bank and per cash.
''' </summary>
Public Class objBetalenPrintGegevens
    Public titel, naamWerkgever, ibanWerkgever, bicWerkgever As String
    ''' <summary>"Periode", "Tijdvak" or "ProductieTijdvak"; tells SlipFileCheck which range below applies.</summary>
    Public gekozenPeriode, printPeriodeRegel As String
    Public periodeVan, periodeTM As Integer
    Public tijdvakVan, tijdvakTM, prodTijdvakVan, prodTijdvakTM As Date
    Public listKasstaatGegevens As New List(Of objWerknemerGegevens)
    Public nettoTotaal, totaalPerBank, totaalPerKas As Double
    Public aantalPostenSepa As Integer
    Public aantalOvergeslagenInSepa As Boolean
End Class
