' Shows the booked end levies held in the shared EHB table (rows 1 to EHBLaatste) as rows of the
' list view LH, and lets the user print them or delete selected rows. Deleting writes every
' unselected row back to the data file, empties EHB, calls EindheffingenHalen and rebuilds the
' list from EHB. Printing locks the buttons, opens FrmPrES and unlocks them again through
' KnoppenAan. Each handler sets ErModule before calling ErPres when an exception occurs.
Imports System.IO
Imports System.Windows.Forms
Imports SelnoDor.GeneralFunctions
Public Class FrmEHhist
    Private Sub FrmEHhist_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into a Tab keystroke, so it moves focus to the next control
                ' instead of acting as Enter.
                SendKeys.Send("{TAB}")
                e.Handled = True

            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/" & HelpAdres)
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "EHdn - FrmEHhist - FrmEH_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmEHhist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            lblKop.Text = "Geboekte eindheffingen van " & WG(1).Trim
            LH.Items.Clear()
            Dim teller As Integer
            ' List row n is built from EHB row n, so list index t matches EHB row t + 1; deletion
            ' relies on this.
            For teller = 1 To EHBLaatste
                FillListView(teller)
            Next
        Catch ex As Exception
            ErModule = "EHdn - FrmEHhist - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub FillListView(teller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            ' Each row shows the text "EH" with image 0, followed by EHB columns 1, 2, 3, 6, 5,
            ' 12, 13, 4 and 15, in that order.
            Dim objX As New ListViewItem("EH", 0)
            LH.Items.Add(objX)
            objX.SubItems.Add(EHB(teller, 1))
            objX.SubItems.Add(EHB(teller, 2))
            objX.SubItems.Add(EHB(teller, 3))
            objX.SubItems.Add(EHB(teller, 6))
            objX.SubItems.Add(EHB(teller, 5))
            objX.SubItems.Add(EHB(teller, 12))
            objX.SubItems.Add(EHB(teller, 13))
            objX.SubItems.Add(EHB(teller, 4))
            objX.SubItems.Add(EHB(teller, 15))
        Catch ex As Exception
            ErModule = "EHdn - FrmEHhist -FillListView"
            ErPres()
        End Try
    End Sub

    Private Sub Cmdeind_Click(sender As Object, e As EventArgs) Handles Cmdeind.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Close()
            FrmEH.Show()
        Catch ex As Exception
            ErModule = "EHdn - FrmEHhist -Cmdeind_Click"
            ErPres()
        End Try
    End Sub
    Private Sub CmdPrint_Click(sender As Object, e As EventArgs) Handles CmdPrint.Click
        Try
            instellingen.keuzeMenu = "20"
            CmdPrint.Text = "Moment a.u.b."
            CmdPrint.Enabled = False
            Cmdeind.Enabled = False
            CmdDel.Enabled = False
            Cursor = Cursors.WaitCursor
            Refresh()
            ' Show is modeless and returns at once, so KnoppenAan runs straight away and the
            ' buttons are usable again while FrmPrES is still open.
            FrmPrES.Show()
            KnoppenAan()
        Catch ex As Exception
            KnoppenAan()
            ErModule = "EHdn - FrmEHhist - CmdPrint-click"
            ErPres()
        End Try
    End Sub
    Public Sub KnoppenAan()
        Try
            CmdPrint.Text = "&Print"
            CmdPrint.Enabled = True
            Cmdeind.Enabled = True
            CmdDel.Enabled = True
            Cursor = Cursors.Default
            Refresh()
        Catch ex As Exception
            ErModule = "EHdn - FrmEHHist - Sub KnoppenAan"
            ErPres()
        End Try
    End Sub


    Private Sub CmdDel_Click(sender As Object, e As EventArgs) Handles CmdDel.Click
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 10
            If LH.SelectedItems.Count = 0 Then
                MsgBox("U heeft geen regels geselecteerd.", MsgBoxStyle.OkOnly, "Verwijderen regels.")
                Exit Sub
            End If
            '
            Fase = 20
            ErBnaam = Pad & WgNr & "\" & WgNr & "eindh.dat"
            ' CreateText replaces any existing file, so the kept rows become the whole new file.
            Dim sw As StreamWriter = File.CreateText(ErBnaam)
            Dim tel As Integer
            Dim lijn As String = ""
            Dim i As Integer = 0
            Dim t As Integer = 0
            For t = 0 To LH.Items.Count - 1
                If LH.Items(t).Selected Then
                    Continue For 'niet wegschrijven
                End If
                lijn = ""
                ' Columns 1 to 14 are each quoted and followed by a comma, and column 15 is quoted
                ' with no trailing comma. For example, values a to o give "a","b",…,"o".
                For tel = 1 To 14
                    lijn = lijn & Chr(34) & EHB(t + 1, tel) & Chr(34) & ","
                Next
                lijn = lijn & Chr(34) & EHB(t + 1, 15) & Chr(34)
                sw.WriteLine(lijn)
                i = i + 1
            Next
            sw.Flush()
            sw.Close()
            ' At this point i counts only the rows that were written, so EHBLaatste equals the
            ' number of kept rows.
            EHBLaatste = i
            LH.Items.Clear()
            Dim lTel As Integer
            ' Clears all 1000 rows and 15 columns, not just the used rows, so no old values remain
            ' before EindheffingenHalen runs.
            For lTel = 1 To 1000
                For tel = 1 To 15
                    EHB(lTel, tel) = ""
                Next
            Next
            EindheffingenHalen()
            For i = 1 To EHBLaatste
                FillListView(i)
            Next
        Catch ex As Exception
            ErModule = "EHdn - FrmEHHist - CmdDel_Click"
            ErPres()
        End Try
    End Sub

End Class
