''' <summary>
''' One row per periode holding thirty amounts named inhouding1Wg to inhouding30Wg. It is the
''' employer counterpart of objInhoudingenWn, which has the same shape with Wn fields. The number in
''' each name is its column position, so a change to the column count needs a matching change in
''' objInhoudingenWn.
''' </summary>
Public Class objInhoudingenWg

    Public periode As String
    Public inhouding1Wg As Double
    Public inhouding2Wg As Double
    Public inhouding3Wg As Double
    Public inhouding4Wg As Double
    Public inhouding5Wg As Double
    Public inhouding6Wg As Double
    Public inhouding7Wg As Double
    Public inhouding8Wg As Double
    Public inhouding9Wg As Double
    Public inhouding10Wg As Double
    Public inhouding11Wg As Double
    Public inhouding12Wg As Double
    Public inhouding13Wg As Double
    Public inhouding14Wg As Double
    Public inhouding15Wg As Double
    Public inhouding16Wg As Double
    Public inhouding17Wg As Double
    Public inhouding18Wg As Double
    Public inhouding19Wg As Double
    Public inhouding20Wg As Double
    Public inhouding21Wg As Double
    Public inhouding22Wg As Double
    Public inhouding23Wg As Double
    Public inhouding24Wg As Double
    Public inhouding25Wg As Double
    Public inhouding26Wg As Double
    Public inhouding27Wg As Double
    Public inhouding28Wg As Double
    Public inhouding29Wg As Double
    Public inhouding30Wg As Double

End Class
