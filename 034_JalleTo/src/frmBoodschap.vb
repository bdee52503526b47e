' On activation, shows BoodschapTekst in Label1, waits through Pause(2), then closes itself; any
' error sets ErModule and calls ErPres.
Imports SelnoDor.GeneralFunctions
Imports LogiSal.LogiSalClasses
Public Class frmBoodschap

#Region "   Activatie"
    Private Sub frmBoodschap_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

        Try
            Fase = 0
            ErBnaam = ""

            Label1.Text = BoodschapTekst
            ' Forces the label to repaint now, so the text is visible during the pause before the
            ' form closes.
            Me.Refresh()

            Pause(2)
            Me.Close()

        Catch ex As Exception
            ErModule = "JalleToN - FrmBoodschap - FormActivate"
            ErPres()
        End Try


    End Sub


#End Region

End Class
