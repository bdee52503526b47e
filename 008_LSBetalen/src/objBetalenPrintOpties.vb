''' <summary>
''' The options chosen for one payment statement run, and the SEPA file name and payment date.
''' </summary>
Public Class objBetalenPrintOpties
    Public levensLoop, tweedeRekening, bankSparen, tsfEnVakgFonds, gewoonLoonNietMeenemen, kolomMaakDatum As Boolean
    ''' <summary>0 means all departments.</summary>
    Public afdeling As Integer
    Public maakSepabestand, sepaPrintBestandsLocatie, Spaww As Boolean
    ''' <summary>dd/mm/yyyy</summary>
    Public sepaBetaalDatum As String
    Public sepaBestandsNaam As String
End Class
