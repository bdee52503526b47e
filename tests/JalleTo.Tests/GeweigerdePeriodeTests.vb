<Collection("JalleTo")>
Public Class GeweigerdePeriodeTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).ToList : f.Dispose() : Next
    End Sub

    ''' <summary>
    ''' Het berekenscherm dat zich in zijn Load sluit (demoperiode 4) staat daarna niet meer open,
    ''' zodat Terug na een latere berekening het open berekenscherm weer toont.
    ''' </summary>
    <Fact>
    Public Sub TerugNaGeweigerdePeriode_ToontHetBerekenschermWeer()
        MaakWerkgever()
        Gezien.Clear()
        Dim kies = Kiesscherm()
        MetInvoer(Sub()
                      kies.Show()
                      kies.Controls.Find("GPeriode", True)(0).Text = "4"
                      Klik(kies, "CmdBereken_Click")
                      kies.Controls.Find("GPeriode", True)(0).Text = "5"
                      Klik(Bereken(), "CmdTerug_Click")
                  End Sub)
        Assert.Contains(Gezien, Function(g) g.Contains("niet Berekenen in periode 4."))
        Assert.True(Scherm(Of frmEmolu)().Visible)
    End Sub
End Class
