' Fills named tables in a C1PrintDocument report with rows taken from in-memory data objects. The
' classes at the top hold the report content: strings for the year-file rows, and integer totals
' for thirteen periods plus an all-periods total for the bookings report. Each Fill routine in
' PrintFunctions looks up the target RenderTable through one shared ReportFunctions instance and
' returns quietly if it is not found. It then writes one row per item starting at row 1, so row 0
' is never written. Any exception is caught and shown in a message box, so the caller never sees
' it and the table may be left partly filled.
Imports C1.C1Preview

''' <summary>
''' Holds a title, print date and info text together with the rows for the year file. The list is
''' created with the object, so it starts empty rather than Nothing. FillTableRangeJaarBestand takes
''' only such a list, not this object.
''' </summary>
Public Class objJaarBestand
    Public reportTitel As String
    Public printDatum As String
    Public info As String
    Public listInhoudingen As New List(Of objJaarBestandInhouding)

End Class
''' <summary>
''' One row of the year-file table. Every value is a string and is copied unchanged into columns 0
''' to 8. A Nothing nummer makes the name cell bold.
''' </summary>
Public Class objJaarBestandInhouding
    Public nummer As String
    Public naam As String
    Public gekoppeldAan As String
    Public actief As String
    Public werkgeverWgDeel As String
    Public werkgeverWnDeel As String
    Public fondsWgDeel As String
    Public fondsWnDeel As String
    Public jaar As String
End Class

''' <summary>
''' Grand totals for the bookings report, grouped per employer. The totals are only copied into the
''' last table row by FillTableRangeBoekingen and are never computed there.
''' </summary>
Public Class objListBoekingen
    Public reportTitel As String
    Public printDatum As String
    Public listBoekingenPerWerkgever As New List(Of objBoekingenPerWerkgever)
    Public totaalPeriode1 As Integer
    Public totaalPeriode2 As Integer
    Public totaalPeriode3 As Integer
    Public totaalPeriode4 As Integer
    Public totaalPeriode5 As Integer
    Public totaalPeriode6 As Integer
    Public totaalPeriode7 As Integer
    Public totaalPeriode8 As Integer
    Public totaalPeriode9 As Integer
    Public totaalPeriode10 As Integer
    Public totaalPeriode11 As Integer
    Public totaalPeriode12 As Integer
    Public totaalPeriode13 As Integer
    Public totaalAllePeriodes As Integer
End Class
''' <summary>
''' One employer group: its employee rows in listBoekingenPerWerknemer and its own period totals,
''' which fill the group's total row.
''' </summary>
Public Class objBoekingenPerWerkgever
    Public nummer As String
    Public naam As String
    Public totaalPeriode1 As Integer
    Public totaalPeriode2 As Integer
    Public totaalPeriode3 As Integer
    Public totaalPeriode4 As Integer
    Public totaalPeriode5 As Integer
    Public totaalPeriode6 As Integer
    Public totaalPeriode7 As Integer
    Public totaalPeriode8 As Integer
    Public totaalPeriode9 As Integer
    Public totaalPeriode10 As Integer
    Public totaalPeriode11 As Integer
    Public totaalPeriode12 As Integer
    Public totaalPeriode13 As Integer
    Public totaalAllePeriodes As Integer
    Public listBoekingenPerWerknemer As New List(Of objBoekingenPerWerknemer)
End Class

Module PrintFunctions
    ''' <summary>
    ''' Shared by every Fill routine to find a table by name.
    ''' </summary>
    Private reportFunctions As New SelnoDor.ReportFunctions
    ''' <summary>
    ''' Writes, for each employer, one row per employee, then a total row, then a spacer row, and
    ''' ends with one "Totalen" row. For example, employers with 3 and 1 employees fill rows 1-3
    ''' (employees), 4 (total), 5 (spacer), 6 (employee), 7 (total), 8 (spacer) and 9 (Totalen).
    ''' Columns 2 to 14 always hold periods 1 to 13, and column 15 holds the all-periods total on
    ''' total rows only.
    ''' </summary>
    Public Sub FillTableRangeBoekingen(ByVal report As C1PrintDocument, ByVal tableName As String, ByVal eerstePeriode As Integer, ByVal boekingen As objListBoekingen)
        Dim targetTable As RenderTable
        Dim i As Integer = 1
        Dim colNum As Integer
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            targetTable = reportFunctions.FindTable(report, tableName)
            If targetTable Is Nothing Then Exit Sub

            Dim kleurObjPeriode As Boolean = False
            ' Highlighting of the period in which an employee was created is switched on only when
            ' the book year compares greater than "2015".
            If SelnoDor.GeneralFunctions.instellingen.boekJaar > "2015" Then
                kleurObjPeriode = True
            End If

            For Each ogBoeking In boekingen.listBoekingenPerWerkgever
                With targetTable
                    ' The employer number is written only on the group's first employee row,
                    ' because i has not advanced yet. An employer with no employees gets its total
                    ' row in this same row, which then replaces this text.
                    .Cells(i, 0).Text = ogBoeking.nummer
                    For Each omBoeking In ogBoeking.listBoekingenPerWerknemer
                        .Cells(i, 1).Text = omBoeking.nummer & " " & omBoeking.naam
                        ' Zero periods show as an empty string on employee rows, while the total
                        ' rows below use a single space.
                        .Cells(i, 2).Text = If(omBoeking.periode1 = 0, "", omBoeking.periode1.ToString)
                        .Cells(i, 3).Text = If(omBoeking.periode2 = 0, "", omBoeking.periode2.ToString)
                        .Cells(i, 4).Text = If(omBoeking.periode3 = 0, "", omBoeking.periode3.ToString)
                        .Cells(i, 5).Text = If(omBoeking.periode4 = 0, "", omBoeking.periode4.ToString)
                        .Cells(i, 6).Text = If(omBoeking.periode5 = 0, "", omBoeking.periode5.ToString)
                        .Cells(i, 7).Text = If(omBoeking.periode6 = 0, "", omBoeking.periode6.ToString)
                        .Cells(i, 8).Text = If(omBoeking.periode7 = 0, "", omBoeking.periode7.ToString)
                        .Cells(i, 9).Text = If(omBoeking.periode8 = 0, "", omBoeking.periode8.ToString)
                        .Cells(i, 10).Text = If(omBoeking.periode9 = 0, "", omBoeking.periode9.ToString)
                        .Cells(i, 11).Text = If(omBoeking.periode10 = 0, "", omBoeking.periode10.ToString)
                        .Cells(i, 12).Text = If(omBoeking.periode11 = 0, "", omBoeking.periode11.ToString)
                        .Cells(i, 13).Text = If(omBoeking.periode12 = 0, "", omBoeking.periode12.ToString)
                        .Cells(i, 14).Text = If(omBoeking.periode13 = 0, "", omBoeking.periode13.ToString)

                        If kleurObjPeriode Then
                            If omBoeking.periodeWerknemerAangemaakt <> 0 Then
                                ' Maps a period number to its table column. With eerstePeriode 1,
                                ' period 5 gives 5 - 1 + 2 = 6, the column that holds periode5. A
                                ' value of 0 means no period, and the check above skips it.
                                colNum = omBoeking.periodeWerknemerAangemaakt - eerstePeriode + 2
                                .Cells(i, colNum).Style.BackColor = Color.Yellow
                            End If
                        End If

                        ' One table row is used per employee.
                        i += 1
                    Next
                    ' The group's total row directly follows its last employee row and repeats the
                    ' employer number in column 0.
                    .Cells(i, 0).Text = ogBoeking.nummer
                    .Cells(i, 1).Text = "Totaal per werkgever"
                    .Cells(i, 2).Text = If(ogBoeking.totaalPeriode1 = 0, " ", ogBoeking.totaalPeriode1.ToString)
                    .Cells(i, 3).Text = If(ogBoeking.totaalPeriode2 = 0, " ", ogBoeking.totaalPeriode2.ToString)
                    .Cells(i, 4).Text = If(ogBoeking.totaalPeriode3 = 0, " ", ogBoeking.totaalPeriode3.ToString)
                    .Cells(i, 5).Text = If(ogBoeking.totaalPeriode4 = 0, " ", ogBoeking.totaalPeriode4.ToString)
                    .Cells(i, 6).Text = If(ogBoeking.totaalPeriode5 = 0, " ", ogBoeking.totaalPeriode5.ToString)
                    .Cells(i, 7).Text = If(ogBoeking.totaalPeriode6 = 0, " ", ogBoeking.totaalPeriode6.ToString)
                    .Cells(i, 8).Text = If(ogBoeking.totaalPeriode7 = 0, " ", ogBoeking.totaalPeriode7.ToString)
                    .Cells(i, 9).Text = If(ogBoeking.totaalPeriode8 = 0, " ", ogBoeking.totaalPeriode8.ToString)
                    .Cells(i, 10).Text = If(ogBoeking.totaalPeriode9 = 0, " ", ogBoeking.totaalPeriode9.ToString)
                    .Cells(i, 11).Text = If(ogBoeking.totaalPeriode10 = 0, " ", ogBoeking.totaalPeriode10.ToString)
                    .Cells(i, 12).Text = If(ogBoeking.totaalPeriode11 = 0, " ", ogBoeking.totaalPeriode11.ToString)
                    .Cells(i, 13).Text = If(ogBoeking.totaalPeriode12 = 0, " ", ogBoeking.totaalPeriode12.ToString)
                    .Cells(i, 14).Text = If(ogBoeking.totaalPeriode13 = 0, " ", ogBoeking.totaalPeriode13.ToString)
                    .Cells(i, 15).Text = If(ogBoeking.totaalAllePeriodes = 0, " ", ogBoeking.totaalAllePeriodes.ToString)
                    i += 1
                    ' Keeps one separator row between groups. It holds a single space, and the
                    ' next group starts after it.
                    .Cells(i, 0).Text = " "
                    i += 1
                End With
            Next
            ' The grand-total row comes right after the last spacer row and leaves column 0 empty.
            ' With no employers at all it lands in row 1.
            With boekingen
                targetTable.Cells(i, 1).Text = "Totalen"
                targetTable.Cells(i, 2).Text = If(.totaalPeriode1 = 0, " ", .totaalPeriode1.ToString)
                targetTable.Cells(i, 3).Text = If(.totaalPeriode2 = 0, " ", .totaalPeriode2.ToString)
                targetTable.Cells(i, 4).Text = If(.totaalPeriode3 = 0, " ", .totaalPeriode3.ToString)
                targetTable.Cells(i, 5).Text = If(.totaalPeriode4 = 0, " ", .totaalPeriode4.ToString)
                targetTable.Cells(i, 6).Text = If(.totaalPeriode5 = 0, " ", .totaalPeriode5.ToString)
                targetTable.Cells(i, 7).Text = If(.totaalPeriode6 = 0, " ", .totaalPeriode6.ToString)
                targetTable.Cells(i, 8).Text = If(.totaalPeriode7 = 0, " ", .totaalPeriode7.ToString)
                targetTable.Cells(i, 9).Text = If(.totaalPeriode8 = 0, " ", .totaalPeriode8.ToString)
                targetTable.Cells(i, 10).Text = If(.totaalPeriode9 = 0, " ", .totaalPeriode9.ToString)
                targetTable.Cells(i, 11).Text = If(.totaalPeriode10 = 0, " ", .totaalPeriode10.ToString)
                targetTable.Cells(i, 12).Text = If(.totaalPeriode11 = 0, " ", .totaalPeriode11.ToString)
                targetTable.Cells(i, 13).Text = If(.totaalPeriode12 = 0, " ", .totaalPeriode12.ToString)
                targetTable.Cells(i, 14).Text = If(.totaalPeriode13 = 0, " ", .totaalPeriode13.ToString)
                targetTable.Cells(i, 15).Text = If(.totaalAllePeriodes = 0, " ", .totaalAllePeriodes.ToString)
            End With

        Catch ex As Exception
            ' The message box replaces the exception, so rows written before the failure stay in
            ' the table.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each year-file row into columns 0 to 8, one table row per list item in list order.
    ''' </summary>
    Public Sub FillTableRangeJaarBestand(ByVal report As C1PrintDocument, ByVal tableName As String, ByVal list As List(Of objJaarBestandInhouding))
        Dim targetTable As RenderTable
        Dim i As Integer = 1
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            targetTable = reportFunctions.FindTable(report, tableName)
            If targetTable Is Nothing Then Exit Sub
            For Each item In list
                With targetTable
                    .Cells(i, 0).Text = item.nummer
                    .Cells(i, 1).Text = item.naam
                    .Cells(i, 2).Text = item.gekoppeldAan
                    .Cells(i, 3).Text = item.actief
                    .Cells(i, 4).Text = item.werkgeverWgDeel
                    .Cells(i, 5).Text = item.werkgeverWnDeel
                    .Cells(i, 6).Text = item.fondsWgDeel
                    .Cells(i, 7).Text = item.fondsWnDeel
                    .Cells(i, 8).Text = item.jaar
                    ' Rows without a number are set in bold, which keeps them apart from the
                    ' numbered rows.
                    If item.nummer Is Nothing Then .Cells(i, 1).Style.FontBold = True
                    ' Colours the four share columns yellow when the employer shares differ from
                    ' the fund shares. The test compares the strings as text, not as numbers, so
                    ' values written differently count as different. VB treats a Nothing string as
                    ' equal to "" here.
                    If item.werkgeverWgDeel <> item.fondsWgDeel Or item.werkgeverWnDeel <> item.fondsWnDeel Then
                        .Cells(i, 4).Style.BackColor = Color.Yellow
                        .Cells(i, 5).Style.BackColor = Color.Yellow
                        .Cells(i, 6).Style.BackColor = Color.Yellow
                        .Cells(i, 7).Style.BackColor = Color.Yellow
                    End If
                End With
                i += 1
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies fund data into columns 0 to 8. Items named "VRIJ" in any letter case are skipped, but
    ''' i still advances, so their row stays empty and every other item keeps the row matching its
    ''' place in the list.
    ''' </summary>
    Public Sub FillTableRangeFondsen(ByVal report As C1PrintDocument, ByVal tableName As String, ByVal list As List(Of objFondsGegevens))
        Dim targetTable As RenderTable
        Dim i As Integer = 1
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            targetTable = reportFunctions.FindTable(report, tableName)
            If targetTable Is Nothing Then Exit Sub
            For Each item In list
                With targetTable
                    ' A Nothing naam makes ToUpper throw. The catch then ends the fill, and later
                    ' items are not written.
                    If item.naam.ToUpper <> "VRIJ" Then

                        .Cells(i, 0).Text = item.naam
                        .Cells(i, 1).Text = item.sector
                        .Cells(i, 2).Text = item.franchise
                        .Cells(i, 3).Text = item.maximum
                        .Cells(i, 4).Text = item.percentageWerkGever
                        .Cells(i, 5).Text = item.percentageWerkNemer
                        .Cells(i, 6).Text = item.leeftijd
                        .Cells(i, 7).Text = item.jaar
                        .Cells(i, 8).Text = item.controle
                    End If
                End With
                i += 1
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each item into columns 0 to 5, one row per item, with no styling or filtering.
    ''' </summary>
    Public Sub FillTableRangeBrancheMaster(ByVal report As C1PrintDocument, ByVal tableName As String, ByVal list As List(Of objBrancheMasterInhoudingen))
        Dim targetTable As RenderTable
        Dim i As Integer = 1
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            targetTable = reportFunctions.FindTable(report, tableName)
            If targetTable Is Nothing Then Exit Sub
            For Each item In list
                With targetTable
                    .Cells(i, 0).Text = item.nummer
                    .Cells(i, 1).Text = item.naam
                    .Cells(i, 2).Text = item.koppelingMet
                    .Cells(i, 3).Text = item.fondsWerkGever
                    .Cells(i, 4).Text = item.fondsWerkNemer
                    .Cells(i, 5).Text = item.jaar

                End With
                i += 1
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the employer in column 0 and periode1 to periode14 in columns 1 to 14. Unlike the
    ''' other routines, it does not reset Fase and ErBnaam before the lookup.
    ''' </summary>
    Public Sub FillTableRangePensioenLoonAangiftePeriode(ByVal report As C1PrintDocument, ByVal tableName As String, ByVal list As List(Of objChecklistPeriode))
        Dim targetTable As RenderTable = Nothing
        Dim i As Integer = 1
        Try
            targetTable = reportFunctions.FindTable(report, tableName)
            If targetTable Is Nothing Then Exit Sub
            For Each item In list
                With targetTable
                    .Cells(i, 0).Text = item.werkGever
                    .Cells(i, 1).Text = item.periode1
                    .Cells(i, 2).Text = item.periode2
                    .Cells(i, 3).Text = item.periode3
                    .Cells(i, 4).Text = item.periode4
                    .Cells(i, 5).Text = item.periode5
                    .Cells(i, 6).Text = item.periode6
                    .Cells(i, 7).Text = item.periode7
                    .Cells(i, 8).Text = item.periode8
                    .Cells(i, 9).Text = item.periode9
                    .Cells(i, 10).Text = item.periode10
                    .Cells(i, 11).Text = item.periode11
                    .Cells(i, 12).Text = item.periode12
                    .Cells(i, 13).Text = item.periode13
                    .Cells(i, 14).Text = item.periode14
                End With
                i += 1
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes only the description of each item, into column 0, one row per item.
    ''' </summary>
    Public Sub FillTableRangePensioenLoonAangifteOverig(ByVal report As C1PrintDocument, ByVal tableName As String, ByVal list As List(Of objCheckListOverig))
        Dim targetTable As RenderTable = Nothing
        Dim i As Integer = 1
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            targetTable = reportFunctions.FindTable(report, tableName)
            If targetTable Is Nothing Then Exit Sub
            For Each item In list
                targetTable.Cells(i, 0).Text = item.omschrijving
                i += 1
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
