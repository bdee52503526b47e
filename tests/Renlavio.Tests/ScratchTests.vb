Public Class ScratchTests
    <Fact>
    Public Sub Stroom()
        Dim map = MaakWerkgever()
        ModLA.StartAlGedaan = False
        Gezien.Clear()
        MetMeldingenDicht(Sub()
                              Dim start As New Frm0WgKies : start.Show()
                              Wacht(Function() start.Visible)
                              Console.WriteLine("titel: " & start.Text & " items " & CType(start.Controls.Find("lst_Werkgevers", True)(0), ListBox).Items.Count)
                              Klik(start, "CmdOpen")
                              Wacht(Function() Open(Of Frm1Tijdvak)() IsNot Nothing)
                              Dim tv = Open(Of Frm1Tijdvak)()
                              Console.WriteLine("tv: " & (tv IsNot Nothing))
                              tv.lstTV.SelectedIndex = 1
                              Klik(tv, "CmdSnel")
                              Wacht(Function() Open(Of Frm6PrLA)() IsNot Nothing AndAlso Open(Of Frm6PrLA)().Visible)
                              For Each f As Form In Application.OpenForms : Console.WriteLine("open: " & f.Name & " vis " & f.Visible & " act " & (Form.ActiveForm Is f)) : Next
                              Dim l1 = Open(Of Frm2Log1)()
                              If l1 IsNot Nothing Then
                                  For Each it In l1.LL.Items : Console.WriteLine("LL1 " & it.ToString) : Next
                              End If
                              Console.WriteLine("AllTheWay " & ModLA.AllTheWay & " fase " & Fase & " ErModule " & ErModule)
                          End Sub)
        For Each g In Gezien : Console.WriteLine("MELDING " & g) : Next
        Dim xml = map & Wg & Path.DirectorySeparatorChar & "apgxml.tmp"
        If File.Exists(xml) Then Console.WriteLine(File.ReadAllText(xml))
    End Sub
End Class
