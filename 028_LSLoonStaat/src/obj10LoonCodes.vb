''' <summary>
''' One row of a report for a periode, with ten amounts and ten matching lcAant values, numbered 1
''' to 10 to match the cap of ten entries in SetLoonCodesSelected.
''' </summary>
Public Class obj10LoonCodes

    Public periode As String
    Public loonCode1 As Double
    Public loonCode2 As Double
    Public loonCode3 As Double
    Public loonCode4 As Double
    Public loonCode5 As Double
    Public loonCode6 As Double
    Public loonCode7 As Double
    Public loonCode8 As Double
    Public loonCode9 As Double
    Public loonCode10 As Double

    Public lcAant1 As Double
    Public lcAant2 As Double
    Public lcAant3 As Double
    Public lcAant4 As Double
    Public lcAant5 As Double
    Public lcAant6 As Double
    Public lcAant7 As Double
    Public lcAant8 As Double
    Public lcAant9 As Double
    Public lcAant10 As Double

End Class
