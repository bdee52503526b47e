''' <summary>
''' Holds one employee row of the collective payroll statement. Identity and period fields are kept
''' as text. Days, hours, part-time factor and wage amounts are Doubles. A parallel set of
''' previous-year amounts starts at 0 until something fills it.
''' </summary>
Public Class objVerzamelLoonStaatData
    Public werkNemerNummer As String
    Public bsn As String
    Public werknemerNaam As String
    Public geboorteDatum As String
    Public geslacht As String
    Public beroep As String

    Public periodeVan As String
    Public periodeTot As String

    Public aantalDagen As Double
    Public aantalUren As Double
    Public partTime As Double
    Public loonInGeld As Double
    Public svwLoon As Double
    Public heffingsLoon As Double
    Public pensioen As Double
    Public ziekenFondsJaNee As String

    ''' <summary>
    ''' These start at 0, so rows without previous-year data add nothing when summed.
    ''' </summary>
    Public aantalDagenVorigJaar As Double = 0
    Public aantalUrenVorigJaar As Double = 0
    Public partTimeVorigJaar As Double = 0
    Public loonInGeldVorigJaar As Double = 0
    Public svwLoonVorigJaar As Double = 0
    Public heffingsLoonVorigJaar As Double = 0
    Public pensioenVorigJaar As Double = 0

 
End Class
