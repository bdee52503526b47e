''' <summary>
''' One werkNemer's identity, personal, employment and remarks fields, all stored as strings, so
''' dates and numbers are neither parsed nor validated here.
''' </summary>
Public Class objNotitiesWerkNemer
   Public werkNemerNummer As String
   Public werkNemerNaam As String
   Public werkNemerGeslacht As String
   Public werkNemerAfdeling As String
   Public werkNemerBsn As String
   Public werkNemerGeboortedatum As String
   Public werkNemerInDienst As String
   Public werkNemerUitDienst As String
   Public werkNemerOntslag As String
   Public werkNemerOpmerkingen As String
   Public werkNemerOpmerkingenBereken As String
End Class
