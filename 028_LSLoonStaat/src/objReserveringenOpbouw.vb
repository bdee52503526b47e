''' <summary>
''' One row per periode with nine numbered ReserveringOpbouw amounts, in the same column order as
''' the captions in objReserveringHeaders and the fields of objReserveringenVrijval.
''' </summary>
Public Class objReserveringenOpbouw


		Public periode As String
		Public ReserveringOpbouw1 As Double
		Public ReserveringOpbouw2 As Double
		Public ReserveringOpbouw3 As Double
		Public ReserveringOpbouw4 As Double
		Public ReserveringOpbouw5 As Double
		Public ReserveringOpbouw6 As Double
		Public ReserveringOpbouw7 As Double
		Public ReserveringOpbouw8 As Double
		Public ReserveringOpbouw9 As Double

End Class
