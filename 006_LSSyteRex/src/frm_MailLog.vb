Imports System.Drawing.Printing

''' <summary>
''' The log of a mail series (frm_Mail.SendBulkMail writes txt_Log): print it or close.
''' </summary>
Public Class frm_MailLog
    Private teDrukken As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0
            ErBnaam = ""
            teDrukken = txt_Log.Text
            Using document As New PrintDocument
                AddHandler document.PrintPage, AddressOf PrintPagina
                document.Print()
            End Using
        Catch ex As Exception
            ErModule = "SyteRex - frm_MailLog - cmd_Print_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>Prints as much of the log as fits on the page and goes on to a next page with the rest.</summary>
    Private Sub PrintPagina(sender As Object, e As PrintPageEventArgs)
        Dim tekens As Integer, regels As Integer
        e.Graphics.MeasureString(teDrukken, txt_Log.Font, e.MarginBounds.Size, StringFormat.GenericTypographic, tekens, regels)
        e.Graphics.DrawString(teDrukken, txt_Log.Font, Brushes.Black, e.MarginBounds, StringFormat.GenericTypographic)
        teDrukken = teDrukken.Substring(tekens)
        e.HasMorePages = teDrukken.Length > 0
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Me.Close()
    End Sub
End Class
