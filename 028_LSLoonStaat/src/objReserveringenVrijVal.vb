''' <summary>
''' One row per periode with nine numbered ReserveringVrijVal amounts, in the same column order as
''' the captions in objReserveringHeaders and the fields of objReserveringenOpbouw.
''' </summary>
Public Class objReserveringenVrijval

		Public periode As String
		Public ReserveringVrijVal1 As Double
		Public ReserveringVrijVal2 As Double
		Public ReserveringVrijVal3 As Double
		Public ReserveringVrijVal4 As Double
		Public ReserveringVrijVal5 As Double
		Public ReserveringVrijVal6 As Double
		Public ReserveringVrijVal7 As Double
		Public ReserveringVrijVal8 As Double
		Public ReserveringVrijVal9 As Double

End Class
