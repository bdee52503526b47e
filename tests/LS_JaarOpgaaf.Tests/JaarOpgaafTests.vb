Public Class JaarOpgaafTests
    Public Sub New()
        MaakWerkgever()
    End Sub

    <Fact>
    Public Sub EenWerknemer_ToontDeJaaropgaafMetGeronddeBedragen()
        Dim cijfers As String() = Nothing, korting As String() = Nothing
        Print("0001", Sub(p)
                          cijfers = Tabel(p, "JaarOpgave1")
                          korting = Tabel(p, "Tariefgroep2")
                      End Sub)
        ' Two slips of 3000,40 wage and 500,30 tax: the wage is rounded down, the tax up.
        Console.WriteLine(String.Join(" | ", Getoond))
        Assert.Equal({"Loon voor de loonheffing", "6.000", "Ingehouden loonheffing", "1.001"}, cijfers.Take(4))
        Assert.Equal({"Loonheffingskorting", "Vanaf", "Ja", "01/01/2024"}, korting)
    End Sub
End Class
Public Class ProbeTests
    Public Sub New()
        MaakWerkgever()
    End Sub
    <Fact>
    Public Sub Probe()
        Print("0001", Sub(p)
                          p.cmd_Print.PerformClick()
                          p.cmd_Setup.PerformClick()
                      End Sub)
        Console.WriteLine("GETOOND " & String.Join(" | ", Getoond))
        Console.WriteLine("PRINTERS " & Drawing.Printing.PrinterSettings.InstalledPrinters.Count & " " & New Drawing.Printing.PrinterSettings().PrinterName)
    End Sub
End Class
