Imports LS_LoonStaat

''' <summary>The jobs of loonstaat.exe, run from its main form on what a user enters, and the rules they rest on.</summary>
Public Class LoonStaatTests

    <Fact>
    Public Sub Loonstaat_EenWerknemer_AlleBlokken()
        MaakWerkgever()
        Dim doc As C1.C1Preview.C1PrintDocument = Nothing
        MetAntwoorden(Sub()
                          Dim kp = KiesPeriode(False)
                          For Each c In kp.grp_Blokken.Controls.OfType(Of CheckBox) : c.Checked = True : Next
                          doc = Print(kp)
                      End Sub)
        For Each g In Gezien : Console.WriteLine(g) : Next
        Assert.Empty(Gezien)
        For Each t In doc.Body.Children.OfType(Of C1.C1Preview.RenderTable)
            Console.WriteLine(t.Name)
            For Each r In Tabel(doc, t.Name) : Console.WriteLine("  " & String.Join("|", r)) : Next
        Next
    End Sub
End Class
