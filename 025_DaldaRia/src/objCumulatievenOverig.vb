''' <summary>
''' Holds one header label and its value, both as text.
''' </summary>
Public Class objCumulatievenOverig
    Public header As String
    Public waarde As String

End Class
