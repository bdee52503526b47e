''' <summary>
''' Carries one payroll record for a period as plain public fields, with no behaviour of its own.
''' Amounts are held as Double, while periode, datum, numIV and two korting indicators are held as
''' String.
''' </summary>
Public Class objWettelijkeLoonStaat

    Public periode As String
    Public datum As String
    Public numIV As String
    Public loonInGeld As Double
    Public loonAnders As Double
    Public loonGewoon As Double
    Public loonBijzonder As Double
    Public aftrekPosten As Double
    Public svwLoon As Double
    Public zvwLoon As Double
    Public lhLoon As Double
    Public loonHeffing As Double
    Public bijdrageZvw As Double
    Public betaald As Double
    Public netto As Double
    Public arbeidsKorting As Double
    Public llVerlofKorting As Double
    ''' <summary>
    ''' Stored as text, unlike the numeric korting amounts around it.
    ''' </summary>
    Public rechtTHK As String
    Public tijdelijkeLoonHeffingsKorting As Double
    Public jongGehandicapteKorting As String
    Public werkBonus As Double

    Public dagen As Double
    Public grondSlagLoon As Double
    Public overig As Double
    Public inhouding As Double 'Betaald(WgInh);

End Class
