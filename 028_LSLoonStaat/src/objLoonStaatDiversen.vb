''' <summary>
''' Various per-periode values for one row. Most are Double, but leefijd is an Integer, and
''' afdeling, tabelLhKortingTijdvak and sectorPercentage are stored as text rather than numbers.
''' </summary>
Public Class objLoonStaatDiversen

    Public periode As String        'Periode
    Public afdeling As String
    Public PeriodeCum As Double
    Public ziekteDagen As Double
    Public kostPrijs As Double
    Public leefijd As Integer
    Public uren As Double
    Public normUren As Double
    Public overUren As Double
    Public partTimeFactor As Double
    Public llverlofKorting As Double
    Public tabelLhKortingTijdvak As String
    Public sectorPercentage As String
    Public Contracturen As Double

End Class
