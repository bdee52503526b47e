' Loads an employee's raw slip lines through SlipDal and cuts them into Slip objects, one for each
' block of lines closed by an end marker. Each slip gets only the employer and employee ids and
' the period read from the first line of its block. GetEmployeeSlips then filters on that period,
' where 0 means all slips.
Imports SelnoDor.Data
Imports SelnoDor.Dal

Namespace Services
Public Class SlipService
    Private ReadOnly _slipDal As New SlipDal
    Private ReadOnly _appPath As String = ""
    Private ReadOnly _employerId As String = ""

    Public Sub New(ByVal appPath As String, ByVal employerId As String)
        _appPath = appPath
        _employerId = employerId
    End Sub

    Public Function GetEmployeeSlips(ByVal employeeId As String, ByVal period As Integer) As List(Of Slip)
        Dim slipRecs As List(Of String) = _slipDal.GetRawSlipsList(_appPath, _employerId, employeeId)
        If Not slipRecs.Any Then Return New List(Of Slip)

        Dim correctSlips As List(Of Slip) = GetSlipsFromRawList(slipRecs, employeeId)
        ' A period of 0 turns the filter off and returns every slip found.
        If period = 0 Then Return correctSlips

        Return correctSlips.Where(Function(x) x.Periode = period).ToList
    End Function

    Private Function GetSlipsFromRawList(ByVal allRawSlipLines As List(Of String), ByVal employeeId As String) As List(Of Slip)
        Dim foundSlips As New List(Of Slip)

        Dim rawSlipElementList As New List(Of String)
        For Each slipLine As String In allRawSlipLines
            If String.IsNullOrWhiteSpace(slipLine) Then Continue For

            ' Add row
            rawSlipElementList.Add(slipLine)

            ' End of slip? Make it object
            If Not StringExtensions.Clean(slipLine).Replace(" ", "").StartsWith("EINDESLIP;") Then Continue For

            ' A block ends at a line that, after Clean and with every space removed, starts with
            ' "EINDESLIP;". So "EINDE SLIP; x" also closes a block, and that line stays as the
            ' block's last row.
            Dim newSlip As Slip = GetSlipFromRawElements(rawSlipElementList, employeeId)
            foundSlips.Add(newSlip)
            ' Clearing the list starts the next block. GetSlipFromRawElements only reads the rows
            ' and keeps no reference to the list.
            rawSlipElementList.Clear()
        Next

        ' Return slips, any following leftover raws are discarded
        Return foundSlips
    End Function

    Private Function GetSlipFromRawElements(ByVal slipRows As List(Of String), ByVal employeeId As String) As Slip
        ' The period is field 1 of the block's first row, so "SLIP;3;x" gives "3".
        Dim periodNr As String = GetValueFromList(slipRows, 0, 1)

        Dim resultSlip As New Slip
        resultSlip.EmployerId = _employerId
        resultSlip.EmployeeId = employeeId
        resultSlip.Periode = periodNr
        Return resultSlip
    End Function

    Private Function GetValueFromList(ByVal sourceList As List(Of String), ByVal rowIndex As Integer, ByVal fieldIndex As Integer) As String
        ' A row or field index out of range returns "" instead of raising an exception. A row
        ' "SLIP" splits into one field, so UBound 0 is below 1 and "" is returned.
        If sourceList.Count - 1 < rowIndex Then Return ""

        Dim rowData() As String = sourceList(rowIndex).Split(";")
        If UBound(rowData) < fieldIndex Then Return ""

        Return StringExtensions.Clean(rowData(fieldIndex))
    End Function
End Class
End Namespace
