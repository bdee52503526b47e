''' <summary>
''' Finds the BIC of a Dutch IBAN from the bank code at positions 5 to 8 of the IBAN; "" when the
''' IBAN is not Dutch or the bank is not in the list.
''' </summary>
Public Class objBicNummer
    Private ReadOnly bicPerBank As New Dictionary(Of String, String) From {
        {"ABNA", "ABNANL2A"}, {"ASNB", "ASNBNL21"}, {"BUNQ", "BUNQNL2A"}, {"DEUT", "DEUTNL2A"},
        {"FVLB", "FVLBNL22"}, {"HAND", "HANDNL2A"}, {"INGB", "INGBNL2A"}, {"KNAB", "KNABNL2H"},
        {"NNBA", "NNBANL2G"}, {"RABO", "RABONL2U"}, {"RBRB", "RBRBNL21"}, {"SNSB", "SNSBNL2A"},
        {"TRIO", "TRIONL2U"}, {"BNGH", "BNGHNL2G"}, {"NWAB", "NWABNL2G"}, {"FRBK", "FRBKNL2L"}}

    Public Function GetBicNummer(ByVal ibanNummer As String) As String
        Dim iban As String = If(ibanNummer, "").Replace(" ", "").ToUpper
        If iban.Length < 8 OrElse Not iban.StartsWith("NL") Then Return ""
        Dim bic As String = ""
        bicPerBank.TryGetValue(iban.Substring(4, 4), bic)
        Return If(bic, "")
    End Function
End Class
