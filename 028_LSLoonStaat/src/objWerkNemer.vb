''' <summary>
''' Holds one employee's identifiers and display name together with lists of payroll records. Every
''' list is created empty with the object, so callers can add entries without creating them first.
''' AddVolledigeNaam fills volledigeNaam from separate surname and first-name strings.
''' </summary>
Public Class objWerkNemer
    Public nummer As String
    Public volledigeNaam As String
    Public code As String
    Public achterNaam As String

    Public listWettelijkeLoonStaat As New List(Of objWettelijkeLoonStaat)
    Public listInhoudingenWn As New List(Of objInhoudingenWn)
    Public listInhoudingenWg As New List(Of objInhoudingenWg)
    Public listDiversen As New List(Of objLoonStaatDiversen)
    Public listLoonCodes As New List(Of obj10LoonCodes)

    Public listReserveringenOpbouw As New List(Of objReserveringenOpbouw)
    Public listReserveringenVrijval As New List(Of objReserveringenVrijval)
    Public listGrondSlagen As New List(Of objGrondSlagen)
    Public listGrondSlagenTotaal As New List(Of objGrondSlagTotaalPeriodes)
    Public listMutaties As New List(Of objMutaties)

    Public Sub AddVolledigeNaam(ByVal achterNm As String, ByVal voorNm As String)
        Dim voor As String
        Dim tusVoegsel As String = ""
        Try
            ' From position 10 onward the characters go to tusVoegsel; shorter input is used
            ' whole, so "Jan" with "Smit" gives "Smit, Jan".
            If voorNm.Length < 11 Then
                voor = voorNm.Trim
            Else
                voor = voorNm.Substring(0, 10).Trim
                tusVoegsel = voorNm.Substring(10).Trim
            End If
            ' The outer Trim removes the trailing space left when tusVoegsel is empty. A Nothing
            ' argument throws an exception, which is only shown, so volledigeNaam keeps its
            ' previous value.
            volledigeNaam = (achterNm.Trim + ", " + voor + " " + tusVoegsel).Trim
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
