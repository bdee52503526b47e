''' <summary>
''' The log of an upload to the Medewerker App. frm_Print fills NorratecJaaropgaven and the log
''' with the checks; [Volgende] starts its UploadJrOpgaven.
''' </summary>
Public Class frm_NorratecLog

    Public Property NorratecJaaropgaven As New List(Of objJaarOpgave)

    Public Sub AddToLog(regel As String)
        txt_Log.AppendText(regel & Environment.NewLine)
    End Sub

    ''' <summary>
    ''' True: the run is over and only closing is left; False: the next step waits for [Volgende].
    ''' </summary>
    Public Sub SetStepControls(klaar As Boolean)
        cmd_Volgende.Enabled = Not klaar
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        ' The print form that filled the list is the last one opened.
        Dim printForm As frm_Print = Application.OpenForms.OfType(Of frm_Print)().LastOrDefault()
        If printForm IsNot Nothing Then printForm.UploadJrOpgaven()
    End Sub

    Private Sub cmd_Sluiten_Click(sender As Object, e As EventArgs) Handles cmd_Sluiten.Click
        Me.Close()
    End Sub
End Class
