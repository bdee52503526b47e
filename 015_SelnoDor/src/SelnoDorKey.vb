''' <summary>
''' The key tables of one booking year that ControleerSleutel and BepaalKlantnr check a licence key
''' against: KeyKn, the ten characters that stand for the digits of the customer number; Key, the
''' two-digit codes of the letters A to Z one after the other; and the three offsets added to the
''' positions and length of the licence holder's name.
''' </summary>
Public Class SelnoDorKey
    Public ReadOnly KeyKn As String
    Public ReadOnly Key As String = ""
    Public ReadOnly BijtelAa As Integer
    Public ReadOnly BijtelBb As Integer
    Public ReadOnly BijtelCc As Integer

    Public Sub New(ByVal jaar As String)
        Dim j As Integer = CInt(Val(jaar))
        Const Tekens As String = "EHGKMPRTWZ"
        KeyKn = Tekens.Substring(j Mod 10) & Tekens.Substring(0, j Mod 10)
        For letter As Integer = 1 To 26
            Key &= ((letter * 7 + j) Mod 100).ToString("00")
        Next
        BijtelAa = 11 + j Mod 7
        BijtelBb = 21 + j Mod 5
        BijtelCc = 31 + j Mod 3
    End Sub
End Class
