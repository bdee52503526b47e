<Collection("JalleTo")>
Public Class BasisLoonTests
    Implements IDisposable
    Public Sub New()
        MaakWerkgever()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).ToList : f.Dispose() : Next
    End Sub

    <Fact>
    Public Sub Berekenen_ZetBasissalarisEnBasisuurloonOpDeSlip()
        MetMeldingenDicht(Sub() Bereken())
        Assert.Equal({"3000.00", "17.24"}, {SL(4, 5), SL(5, 5)})   ' printed as Basissalaris / Basisuurloon
    End Sub
End Class
