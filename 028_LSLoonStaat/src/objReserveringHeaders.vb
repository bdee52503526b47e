''' <summary>
''' Column captions for reservation rows: one for the periode and nine numbered captions matching
''' the nine fields of objReserveringenOpbouw and objReserveringenVrijval.
''' </summary>
Public Class objReserveringHeaders

    Public periodeHeader As String
	Public reserveringHeader1 As String
	Public reserveringHeader2 As String
	Public reserveringHeader3 As String
	Public reserveringHeader4 As String
	Public reserveringHeader5 As String
	Public reserveringHeader6 As String
	Public reserveringHeader7 As String
	Public reserveringHeader8 As String
	Public reserveringHeader9 As String

End Class
