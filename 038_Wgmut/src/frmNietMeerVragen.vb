''' <summary>
''' Shown on saving when the sector of the linked WHK fund (last 3 characters of fondsen column
''' 15) differs from the employer's sector in WG(14) and position 47 of WG(40) is still "0".
''' "Niet meer vragen" sets that position to "1", which WgUit carries over.
''' </summary>
Public Class frmNietMeerVragen

    Private Sub frmNietMeerVragen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        chkNietMeerVragen.Checked = False
        lblMelding.Text = "De sector van de gekoppelde WHK-premie wijkt af van de sector van deze werkgever (" &
            WG(14).Trim & "). Controleer de sector en de WHK-koppeling bij tab Inhoudingen."
    End Sub

    Private Sub frmNietMeerVragen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If chkNietMeerVragen.Checked Then WG(40) = VervangDeelString(WG(40), 47, "1")
        Catch ex As Exception
            ErModule = "WG(dn) - frmNietMeerVragen - FormClosing"
            ErPres()
        End Try
    End Sub

End Class
