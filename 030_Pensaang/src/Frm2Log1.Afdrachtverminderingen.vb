' Reads the comma-separated SUBS.DAT file under Pad and WgNr into the shared SB table, then adds
' each row's amount to AVZeev or VrlAVSO for the one of 13 LaTV date ranges that holds the row's
' date. The form's Shown handler starts Log1Actief once. Its buttons either quit after
' SchrijfOpenModuleFix or reset shared state and return to Frm0WgKies. The shared Fase value
' tracks progress, and the error handler uses it to tell a failed file open apart from other
' faults.
Imports Microsoft.VisualBasic.FileIO
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm2Log1
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdX As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents PB1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button

    ''' <summary>
    ''' Set on the first Shown event, so Log1Actief is not started a second time for this form
    ''' instance.
    ''' </summary>
    Dim Act1Gedaan As Boolean
    Public Sub Afdrachtverminderingen6()
        Try
            Fase = 350
            SBlaatste = 0
            Dim J As Integer
            For J = 1 To 15
                Drie(J) = 0
            Next
            ErBnaam = Pad & WgNr & "\" & WgNr & "SUBS.DAT"
            Dim FoutNr As Integer
            ' If opening the file fails while Fase is still 801, the outer handler clears the
            ' error and exits without a message, so a missing file just adds nothing.
            Fase = 801
            Using Lezer As New FileIO.TextFieldParser(ErBnaam)
                Fase = 6
                With Lezer
                    .TextFieldType = FieldType.Delimited
                    .Delimiters = New String() {","}
                End With
                Dim I As Integer
                Dim Regel As Integer
                Dim Kolom As Integer
                Dim Current As String()
                Try
                    While Not Lezer.EndOfData
                        Current = Lezer.ReadFields
                        Regel = Regel + 1
                        For Kolom = 0 To Current.Length - 1
                            I = I + 1
                            ' ErBnaam is overwritten with the column and row being read, so an
                            ' error report shows the position of the field that failed.
                            ErBnaam = I.ToString & "= " & Regel.ToString
                            Oude = Current(Kolom)
                            SB(Regel, I) = AanhalingstekensWeg(Oude)
                        Next
                        I = 0
                    End While
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    ErBnaam = ErBnaam & " malformed"
                    ErPres()
                Catch ex As Exception
                    FoutNr = Err.Number
                    Throw
                End Try
                SBlaatste = Regel
            End Using
            Fase = 364
            Dim Periode As Integer
            For J = 1 To SBlaatste
                ' Takes the first of periods 0 to 12 whose start and end dates enclose the row
                ' date, with both ends inclusive. For example, a date equal to LaTV(3,0) gives
                ' DagenVanaf 0 and selects period 3. If no period matches, the loop leaves Periode
                ' at 13.
                For Periode = 0 To 12
                    Dim DagenVanaf As Double = DateDiff("d", CDatum(LaTV(Periode, 0), "00/00/0000"), CDatum(SB(J, 2), "00/00/0000"))
                    Dim DagenTot As Double = DateDiff("d", CDatum(SB(J, 2), "00/00/0000"), CDatum(LaTV(Periode, 1), "00/00/0000"))
                    If DagenVanaf >= 0 And DagenTot >= 0 Then
                        TN = Periode
                        Exit For
                    End If
                Next
                If Periode > 12 Then
                    MessageBox.Show("DATUM " & SB(J, 2) & " VALT IN GEEN PERIODE. REGEL " & J.ToString & " WORDT NIET TOEGEKEND.")
                    Continue For
                End If
                ' Only the first two characters of the code count, and case is ignored. Val reads
                ' only the leading numeric part of the amount text, giving 0 when there is none.
                If UCase(Strings.Left(SB(J, 3), 2)) = "3H" Then
                    AVZeev(1, TN) = AVZeev(1, TN) + Val(SB(J, 4))
                Else
                    If UCase(Strings.Left(SB(J, 3), 2)) = "3M" Then
                        VrlAVSO(1, TN) = VrlAVSO(1, TN) + Val(SB(J, 4))
                    Else
                        MessageBox.Show("AFDRACHTVERM " & SB(J, 3) & " KAN NIET WORDEN TOEGEKEND. WAARSCHUW RENVOFEN." & ErBnaam)
                        ' Any other code ends the whole program after the open-module record is
                        ' written, rather than skipping the row.
                        SchrijfOpenModuleFix(False, "PensioenAangifte" & gebruiker.loginNaam)
                        QuitApplication()
                    End If
                End If
            Next
            Fase = 464
        Catch ex As Exception
            ErModule = "PensioenAangifte - FrmLog1 - SubAfdrachtverminderingen6"
            If Fase = 801 Then
                Err.Clear()
                Exit Sub
            End If
            ErPres()
        End Try
    End Sub
    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try
            Call SchrijfOpenModuleFix(False, "PensioenAangifte" & gebruiker.loginNaam)
            Call QuitApplication()
        Catch ex As Exception
            ErModule = "PensioenAangifte - FrmLog1 - cmdX_click"
            Call ErPres()
        End Try
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' Clears the error context and all shared variables before returning to Frm0WgKies, so
            ' the next choice starts from empty state.
            Fase = 0
            ErBnaam = ""
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "PensioenAangifte - FrmLog1 - cmdX_click"
            Call ErPres()
        End Try
    End Sub
    Private Sub Frm2Log1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Exceptions here are ignored; this step only brings the form forward and repaints it.
            Me.BringToFront()
            Me.Refresh()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Frm2Log1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            PB1.Visible = True
            ToolStripStatusLabel1.Visible = False
            ' While AllTheWay is set, all three buttons are disabled, so nothing on this form can
            ' quit or leave during the run started below.
            If AllTheWay Then
                cmdOK.Enabled = False
                cmdX.Enabled = False
                Button1.Enabled = False
            Else
                cmdOK.Enabled = True
                cmdX.Enabled = True
                Button1.Enabled = True
            End If
            If Act1Gedaan = False Then
                Act1Gedaan = True
                Call Log1Actief()
            End If
        Catch ex As Exception
            ErModule = "PensioenAangifte - FrmLog1 - Form_Shown"
            Call ErPres()
        End Try
    End Sub
End Class
