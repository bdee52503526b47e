' Shows the rows held in the shared SB array in a list view, lets the user delete selected rows or
' print, and returns to FrmSubs on close. Load and CmdDel both fill the list through FillListView
' for rows 1 to SBlaatste, so list position i matches SB row i+1. CmdDel rewrites subs.dat from
' the unselected rows, clears SB and calls SubsidiesHalen before it refills the list. On an
' exception each handler sets ErModule and calls ErPres.
Imports System.IO
Imports SelnoDor
Imports C1.C1Report
Public Class FrmSubHist
    '
    '  Doel: eindheffing adm/ historie van betalingen/ vervallen
    '
    Private Sub FrmSubHist_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 0
            ErBnaam = ""
            ' Enter is turned into Tab so that it moves focus to the next control. F1 and F2 open
            ' the help page built from HelpAdres.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/" & HelpAdres)
                e.Handled = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "EHdn - FrmSubHist - FrmSubHist_KeyDown"
            ErPres()
        End Try

    End Sub
    Private Sub FrmSubHist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        '   Doel:   toon subsidies zoals ze beschikbaar zijn/ waren
        Try
            GeneralFunctions.Fase = 0
            ErBnaam = ""
            lblKop.Text = "Geboekte afdrachtverminderingen van " & GeneralFunctions.WG(1).Trim
            LH.Items.Clear()
            Dim i As Integer = 0
            ' When SBlaatste is 0 the list stays empty.
            For i = 1 To SBlaatste
                FillListView(i)
            Next
        Catch ex As Exception
            GeneralFunctions.ErModule = "EHdn - FrmSubHist - FrmSubHist_Load"
            ErPres()
        End Try
    End Sub
    Private Sub FillListView(ByVal teller As Integer)
        Try
            GeneralFunctions.Fase = 0
            ErBnaam = ""
            ' Every row shows the text "AV" with image 0, followed by that SB row's five columns
            ' as subitems.
            Dim li As New ListViewItem("AV", 0)
            LH.Items.Add(li)
            li.SubItems.Add(SB(teller, 1))
            li.SubItems.Add(SB(teller, 2))
            li.SubItems.Add(SB(teller, 3))
            li.SubItems.Add(SB(teller, 4))
            li.SubItems.Add(SB(teller, 5))
        Catch ex As Exception
            GeneralFunctions.ErModule = "EHdn - FrmSubHist - FillListView"
            ErPres()
        End Try
    End Sub

    Private Sub Cmdeind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmdeind.Click
        Try
            Me.Close()
            FrmSubs.Show()
        Catch ex As Exception
            GeneralFunctions.ErModule = "EHdn - FrmSubHist - Cmdeind_Click"
            ErPres()
        End Try

    End Sub

    Private Sub CmdDel_Click(sender As Object, e As EventArgs) Handles CmdDel.Click
        Try
            GeneralFunctions.Fase = 0
            ErBnaam = ""
            GeneralFunctions.Fase = 10
            If LH.SelectedItems.Count = 0 Then
                MsgBox("U heeft geen regels geselecteerd.", , "Verwijderen regels.")
                Exit Sub
            End If
            GeneralFunctions.Fase = 20
            ' ErBnaam holds the file path before the file is opened.
            ErBnaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & GeneralFunctions.WgNr & "subs.dat"
            ' CreateText overwrites the existing file, so only the rows written below remain in
            ' it.
            Dim lw As StreamWriter = File.CreateText(ErBnaam)
            Dim SS As String = ""
            Dim t As Int32 = 0
            For i As Int32 = 0 To LH.Items.Count - 1
                ' Row i of the list is SB row i+1. Each kept row becomes five double-quoted values
                ' separated by commas, and t counts the kept rows. For example, with three rows
                ' and row 2 selected, SB rows 1 and 3 are written and t becomes 2.
                If Not LH.Items(i).Selected Then
                    SS = ""
                    For j As Integer = 1 To 4
                        SS = SS & """" & SB(i + 1, j) & ""","
                    Next
                    SS = SS & """" & SB(i + 1, 5) & """"
                    lw.WriteLine(SS)
                    t = t + 1
                End If
            Next
            lw.Flush()
            lw.Close()
            SBlaatste = t

            LH.Items.Clear()
            ' Blanks all 1000 rows and 5 columns of SB before SubsidiesHalen is called and the
            ' list is rebuilt from SBlaatste.
            For j As Int32 = 1 To 1000
                For k As Int32 = 1 To 5
                    SB(j, k) = ""
                Next
            Next

            SubsidiesHalen()
            LH.Items.Clear()
            Dim ii As Integer = 0
            For ii = 1 To SBlaatste
                FillListView(ii)
            Next
        Catch ex As Exception
            GeneralFunctions.ErModule = "EHdn - FrmSubsHist - CmdDel_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        Try
            ' The buttons are disabled and the wait cursor is shown while FrmPrES opens with
            ' keuzeMenu "21". KnoppenAan then restores them, and the Catch calls it too.
            instellingen.keuzeMenu = "21"
            CmdPrint.Text = "Moment a.u.b."
            CmdPrint.Enabled = False
            Cmdeind.Enabled = False
            CmdDel.Enabled = False
            Cursor = Cursors.WaitCursor
            Refresh()
            FrmPrES.Show()
            KnoppenAan()
        Catch ex As Exception
            KnoppenAan()
            ErModule = "EHdn - FrmSubHist - FillListView"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' It is public, so code outside this form can also restore the buttons and cursor.
    ''' </summary>
    Public Sub KnoppenAan()
        Try
            CmdPrint.Text = "&Print"
            CmdPrint.Enabled = True
            Cmdeind.Enabled = True
            CmdDel.Enabled = True
            Cursor = Cursors.Default
            Refresh()
        Catch ex As Exception
            ErModule = "EHdn - FrmSubHist - Sub KnoppenAan"
            ErPres()
        End Try
    End Sub
End Class
