''' <summary>
''' One row per periode holding thirty amounts named inhouding1Wn to inhouding30Wn. It is the
''' employee counterpart of objInhoudingenWg, which has the same shape with Wg fields. The number in
''' each name is its column position, so a change to the column count needs a matching change in
''' objInhoudingenWg.
''' </summary>
Public Class objInhoudingenWn

    Public periode As String
    Public inhouding1Wn As Double
    Public inhouding2Wn As Double
    Public inhouding3Wn As Double
    Public inhouding4Wn As Double
    Public inhouding5Wn As Double
    Public inhouding6Wn As Double
    Public inhouding7Wn As Double
    Public inhouding8Wn As Double
    Public inhouding9Wn As Double
    Public inhouding10Wn As Double
    Public inhouding11Wn As Double
    Public inhouding12Wn As Double
    Public inhouding13Wn As Double
    Public inhouding14Wn As Double
    Public inhouding15Wn As Double
    Public inhouding16Wn As Double
    Public inhouding17Wn As Double
    Public inhouding18Wn As Double
    Public inhouding19Wn As Double
    Public inhouding20Wn As Double
    Public inhouding21Wn As Double
    Public inhouding22Wn As Double
    Public inhouding23Wn As Double
    Public inhouding24Wn As Double
    Public inhouding25Wn As Double
    Public inhouding26Wn As Double
    Public inhouding27Wn As Double
    Public inhouding28Wn As Double
    Public inhouding29Wn As Double
    Public inhouding30Wn As Double

End Class
