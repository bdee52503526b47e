''' <summary>
''' Shown by frmWgKies.cmdNwe once the licence allows another administration. Verder brings up the
''' number entry of the chooser (lblNwe, Getal1, cmdMaak) in place of the sort choice; cmdMaak
''' puts the chooser back.
''' </summary>
Public Class FrmNweNr

    Private Sub cmdVerder_Click(sender As Object, e As EventArgs) Handles cmdVerder.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim Kies As frmWgKies = CType(Owner, frmWgKies)
            Kies.FraWgVolg.Visible = False
            Kies.lblNwe.Visible = True
            Kies.Getal1.Visible = True
            Kies.cmdMaak.Visible = True
            Kies.CmdOpen.Enabled = False
            Close()
            Kies.Getal1.Focus()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmNweNr - cmdVerder_Click"
            ErPres()
        End Try
    End Sub

End Class
