''' <summary>
''' Holds everything needed to print the statement: a title block, column headings, column totals
''' and the employee rows in listData. Each heading has a default label. Headings cover every data
''' field except beroep and ziekenFondsJaNee.
''' </summary>
Public Class objVerzamelLoonstaatPrint
    Public reportTitle As String
    Public printTijd As String
    Public werkGeverNaam As String
    Public loonHeffingsNummer As String

    Public periodeRegel As String

    Public headerWerknemerNummer As String = "Nr"
    Public headerWerknemerNaam As String = "Naam"
    Public headerBsn As String = "BSN"
    Public headerGeboorteDatum As String = "Geboren"
    Public headerGeslacht As String = "M/V"
    Public headerPeriodeVan As String = "Van"
    Public headerPeriodeTot As String = "t/m"
    Public headerAantalDagen As String = "Dagen"
    Public headerAantalUren As String = "Uren"
    Public headerPartTime As String = "Parttime"
    Public headerLoonInGeld As String = "LnInGld"
    Public headerSvwLoon As String = "SvwLoon"
    Public headerHeffingsLoon As String = "Heffingsln"
    Public headerPensioen As String = "GrPens"

    ''' <summary>
    ''' One total per numeric column; nothing in this class computes them from listData.
    ''' </summary>
    Public aantalDagenTotaal As Double
    Public aantalUrenTotaal As Double
    Public partTimeTotaal As Double
    Public loonInGeldTotaal As Double
    Public svwLoonTotaal As Double
    Public heffingsLoonTotaal As Double
    Public pensioenTotaal As Double


    ''' <summary>
    ''' Created with the object, so it starts empty rather than Nothing.
    ''' </summary>
    Public listData As New List(Of objVerzamelLoonStaatData)
   

End Class
