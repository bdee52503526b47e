' Exports the data of an objLoonStaatPrint as a semicolon-separated CSV file at a path the user
' picks. CreateCsvBestand shows a save dialog, then passes one string by reference through a fixed
' sequence of section builders, calling each only when its block flag is True, and writes the
' finished string to disk in one step. InhoudingenWg2Csv is one such builder: it adds a header,
' one row per employee taken from that employee's last deduction entry, and a totals row. Errors
' are reported through the shared ErModule global and ErPres.
Imports System.IO
Imports LogiSal.CustomControls
Imports SelnoDor.GeneralFunctions
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports C1.Win.C1Report

Partial Public Class frm_03KeuzePeriode
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when a file was written; a cancelled dialog or any exception gives False.
    ''' The order of the If blocks sets the order of the sections in the file.
    ''' </summary>
    Private Function CreateCsvBestand(ByVal loonStaatPrint As objLoonStaatPrint) As Boolean


        Dim saveFileDialog1 As New SaveFileDialog
        Dim data As String = ""

        Try
            ' InhoudingenWg2Csv resets the same two shared globals when it starts.
            SelnoDor.GeneralFunctions.Fase = 0 : ErBnaam = ""

            saveFileDialog1.Title = "Exporteer gegevens"
            saveFileDialog1.Filter = "csv files (*.csv)|*.csv"
            saveFileDialog1.FilterIndex = 1
            saveFileDialog1.FileName = "Loonstaat" & WgNr

            Dim bestandsnaam As String
            If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                bestandsnaam = saveFileDialog1.FileName
            Else
                Return False
            End If

            ' Every builder gets data by reference, so each one sees the text the earlier builders
            ' left. A builder whose flag is False is not called at all.
            If blokLoonStaatWettelijk = True Then
                LoonstaatWettelijk2Csv(loonStaatPrint, data)
            End If
            If blokLoonStaatSelnoDor = True Then
                LoonstaatLogiSal2Csv(loonStaatPrint, data)
            End If
            If blokInhoudingenWn = True Then
                InhoudingenWn2Csv(loonStaatPrint, data)
            End If
            If blokInhoudingenWg = True Then
                InhoudingenWg2Csv(loonStaatPrint, data)
            End If
            If blokDiversen = True Then
                Diversen2Csv(loonStaatPrint, data)
            End If
            If blokLoonCodes = True Then
                LoonCodes2Csv(loonStaatPrint, data)
            End If
            If blokReserveringen = True Then
                Reserveringen2Csv(loonStaatPrint, data)
            End If
            If blokGrondSlagen = True Then
                Grondslagen2Csv(loonStaatPrint, data)
            End If


            ' schrijf bestand
            Using writer As New StreamWriter(bestandsnaam)
                ' Nothing is written until every enabled section is built, so an exception in a
                ' builder leaves no new file. A StreamWriter opened on a path replaces any
                ' existing file of that name.
                writer.Write(data)
            End Using
            Return True

        Catch ex As Exception
            ' Turns any error into a False result. This also catches the exception rethrown by
            ' InhoudingenWg2Csv.
            ErModule = "LoonStaat - frm_03KeuzePeriode - CreateCsvBestand" : ErPres()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Appends a section with thirty deduction columns: a header, one row per employee, and a
    ''' Totalen row with the column sums, each ending in a line break. With no employees, the
    ''' section is only the header and a Totalen row of zeros.
    ''' </summary>
    Private Sub InhoudingenWg2Csv(ByVal loonStaatPrint As objLoonStaatPrint, ByRef data As String)

        ' Values are turned into text with the current culture. Under a culture with a decimal
        ' comma, such as 12,5, the semicolon separator keeps that comma inside its field.
        Dim w As Char = ";"c
        Dim inhoudingenWg As objInhoudingenWg
        ' One running sum per column. Each starts at zero and grows by that column's value on
        ' every exported row.
        Dim inhoudingsTotaal1Wg As Double = 0
        Dim inhoudingsTotaal2Wg As Double = 0
        Dim inhoudingsTotaal3Wg As Double = 0
        Dim inhoudingsTotaal4Wg As Double = 0
        Dim inhoudingsTotaal5Wg As Double = 0
        Dim inhoudingsTotaal6Wg As Double = 0
        Dim inhoudingsTotaal7Wg As Double = 0
        Dim inhoudingsTotaal8Wg As Double = 0
        Dim inhoudingsTotaal9Wg As Double = 0
        Dim inhoudingsTotaal10Wg As Double = 0
        Dim inhoudingsTotaal11Wg As Double = 0
        Dim inhoudingsTotaal12Wg As Double = 0
        Dim inhoudingsTotaal13Wg As Double = 0
        Dim inhoudingsTotaal14Wg As Double = 0
        Dim inhoudingsTotaal15Wg As Double = 0
        Dim inhoudingsTotaal16Wg As Double = 0
        Dim inhoudingsTotaal17Wg As Double = 0
        Dim inhoudingsTotaal18Wg As Double = 0
        Dim inhoudingsTotaal19Wg As Double = 0
        Dim inhoudingsTotaal20Wg As Double = 0
        Dim inhoudingsTotaal21Wg As Double = 0
        Dim inhoudingsTotaal22Wg As Double = 0
        Dim inhoudingsTotaal23Wg As Double = 0
        Dim inhoudingsTotaal24Wg As Double = 0
        Dim inhoudingsTotaal25Wg As Double = 0
        Dim inhoudingsTotaal26Wg As Double = 0
        Dim inhoudingsTotaal27Wg As Double = 0
        Dim inhoudingsTotaal28Wg As Double = 0
        Dim inhoudingsTotaal29Wg As Double = 0
        Dim inhoudingsTotaal30Wg As Double = 0

        Try

            SelnoDor.GeneralFunctions.Fase = 0 : ErBnaam = ""

            ' A line break goes first only when earlier sections left text. If that text already
            ' ends in a line break, as this method's own output does, the result is an empty line
            ' between sections.
            If data.Length <> 0 Then data = data & Environment.NewLine
            ' The header cells after Werknemer come from WG at thirty arguments, from 50 to 920 in
            ' steps of 30. They line up with inhouding1Wg to inhouding30Wg below: 50 heads column
            ' 1, and 50 + 29 × 30 = 920 heads column 30.
            data = data & "Werknemer" & w & WG(50) & w & WG(80) & w & WG(110) & w & WG(140) & w & WG(170) & w & WG(200) & w & WG(230) & w & WG(260) & w & WG(290) &
                w & WG(320) & w & WG(350) & w & WG(380) & w & WG(410) & w & WG(440) & w & WG(470) & w & WG(500) & w & WG(530) & w & WG(560) & w & WG(590) & w & WG(620) &
                w & WG(650) & w & WG(680) & w & WG(710) & w & WG(740) & w & WG(770) & w & WG(800) & w & WG(830) & w & WG(860) & w & WG(890) & w & WG(920) & Environment.NewLine

            For Each loonStaatWerknemer As objWerkNemer In loonStaatPrint.listLoonStaatWerknemer
                ' Only the last entry of the employee's list is exported. An empty list throws
                ' here, and the exception is caught below. It is reported and passed on, so the
                ' caller writes no file.
                inhoudingenWg = loonStaatWerknemer.listInhoudingenWg(loonStaatWerknemer.listInhoudingenWg.Count - 1)

                ' Each row has 31 fields, like the header: the employee nummer, then the thirty
                ' values in column order.
                data = data & loonStaatWerknemer.nummer & w & inhoudingenWg.inhouding1Wg & w & inhoudingenWg.inhouding2Wg & w & inhoudingenWg.inhouding3Wg &
                    w & inhoudingenWg.inhouding4Wg & w & inhoudingenWg.inhouding5Wg & w & inhoudingenWg.inhouding6Wg & w & inhoudingenWg.inhouding7Wg &
                    w & inhoudingenWg.inhouding8Wg & w & inhoudingenWg.inhouding9Wg & w & inhoudingenWg.inhouding10Wg & w & inhoudingenWg.inhouding11Wg &
                    w & inhoudingenWg.inhouding12Wg & w & inhoudingenWg.inhouding13Wg & w & inhoudingenWg.inhouding14Wg & w & inhoudingenWg.inhouding15Wg &
                    w & inhoudingenWg.inhouding16Wg & w & inhoudingenWg.inhouding17Wg & w & inhoudingenWg.inhouding18Wg & w & inhoudingenWg.inhouding19Wg &
                    w & inhoudingenWg.inhouding20Wg & w & inhoudingenWg.inhouding21Wg & w & inhoudingenWg.inhouding22Wg & w & inhoudingenWg.inhouding23Wg &
                    w & inhoudingenWg.inhouding24Wg & w & inhoudingenWg.inhouding25Wg & w & inhoudingenWg.inhouding26Wg & w & inhoudingenWg.inhouding27Wg &
                    w & inhoudingenWg.inhouding28Wg & w & inhoudingenWg.inhouding29Wg & w & inhoudingenWg.inhouding30Wg & Environment.NewLine

                ' The sums use the same entry as the row, so the Totalen row matches the exported
                ' rows. Earlier entries in listInhoudingenWg are never counted.
                inhoudingsTotaal1Wg += inhoudingenWg.inhouding1Wg
                inhoudingsTotaal2Wg += inhoudingenWg.inhouding2Wg
                inhoudingsTotaal3Wg += inhoudingenWg.inhouding3Wg
                inhoudingsTotaal4Wg += inhoudingenWg.inhouding4Wg
                inhoudingsTotaal5Wg += inhoudingenWg.inhouding5Wg
                inhoudingsTotaal6Wg += inhoudingenWg.inhouding6Wg
                inhoudingsTotaal7Wg += inhoudingenWg.inhouding7Wg
                inhoudingsTotaal8Wg += inhoudingenWg.inhouding8Wg
                inhoudingsTotaal9Wg += inhoudingenWg.inhouding9Wg
                inhoudingsTotaal10Wg += inhoudingenWg.inhouding10Wg
                inhoudingsTotaal11Wg += inhoudingenWg.inhouding11Wg
                inhoudingsTotaal12Wg += inhoudingenWg.inhouding12Wg
                inhoudingsTotaal13Wg += inhoudingenWg.inhouding13Wg
                inhoudingsTotaal14Wg += inhoudingenWg.inhouding14Wg
                inhoudingsTotaal15Wg += inhoudingenWg.inhouding15Wg
                inhoudingsTotaal16Wg += inhoudingenWg.inhouding16Wg
                inhoudingsTotaal17Wg += inhoudingenWg.inhouding17Wg
                inhoudingsTotaal18Wg += inhoudingenWg.inhouding18Wg
                inhoudingsTotaal19Wg += inhoudingenWg.inhouding19Wg
                inhoudingsTotaal20Wg += inhoudingenWg.inhouding20Wg
                inhoudingsTotaal21Wg += inhoudingenWg.inhouding21Wg
                inhoudingsTotaal22Wg += inhoudingenWg.inhouding22Wg
                inhoudingsTotaal23Wg += inhoudingenWg.inhouding23Wg
                inhoudingsTotaal24Wg += inhoudingenWg.inhouding24Wg
                inhoudingsTotaal25Wg += inhoudingenWg.inhouding25Wg
                inhoudingsTotaal26Wg += inhoudingenWg.inhouding26Wg
                inhoudingsTotaal27Wg += inhoudingenWg.inhouding27Wg
                inhoudingsTotaal28Wg += inhoudingenWg.inhouding28Wg
                inhoudingsTotaal29Wg += inhoudingenWg.inhouding29Wg
                inhoudingsTotaal30Wg += inhoudingenWg.inhouding30Wg
            Next

            ' The totals row keeps the 31-field layout, with Totalen in the employee column.
            data = data & "Totalen" & w & inhoudingsTotaal1Wg & w & inhoudingsTotaal2Wg & w & inhoudingsTotaal3Wg & w & inhoudingsTotaal4Wg &
                w & inhoudingsTotaal5Wg & w & inhoudingsTotaal6Wg & w & inhoudingsTotaal7Wg & w & inhoudingsTotaal8Wg & w &
                inhoudingsTotaal9Wg & w & inhoudingsTotaal10Wg & w & inhoudingsTotaal11Wg & w & inhoudingsTotaal12Wg & w & inhoudingsTotaal13Wg & w & inhoudingsTotaal14Wg &
                w & inhoudingsTotaal15Wg & w & inhoudingsTotaal16Wg & w & inhoudingsTotaal17Wg & w & inhoudingsTotaal18Wg & w & inhoudingsTotaal19Wg & w & inhoudingsTotaal20Wg &
                w & inhoudingsTotaal21Wg & w & inhoudingsTotaal22Wg & w & inhoudingsTotaal23Wg & w & inhoudingsTotaal24Wg & w & inhoudingsTotaal25Wg & w & inhoudingsTotaal26Wg &
                w & inhoudingsTotaal27Wg & w & inhoudingsTotaal28Wg & w & inhoudingsTotaal29Wg & w & inhoudingsTotaal30Wg & Environment.NewLine


        Catch ex As Exception
            ' The error is reported here and rethrown, so CreateCsvBestand writes no file and
            ' returns False.
            ErModule = "LoonStaat - frm_03KeuzePeriode - InhoudingenWg2Csv" : ErPres()
            ' A bare Throw passes the original exception and its stack trace on to the caller.
            Throw
        End Try

    End Sub

End Class
