<Collection("Wgmut")>
Public Class ScratchTests
    <Fact>
    Public Sub StartScript()
        Dim map = MaakDataMap()
        File.WriteAllText(map & "grootboek.exe", "#!/bin/sh" & vbLf & "echo ""$@"" > """ & map & "args.txt""" & vbLf)
        Shell("chmod +x " & map & "grootboek.exe")
        Threading.Thread.Sleep(500)
        Shell(map & "grootboek.exe sup", AppWinStyle.NormalFocus)
        Threading.Thread.Sleep(1000)
        Assert.Equal("sup", File.ReadAllText(map & "args.txt").Trim)
        Process.Start(map & "grootboek.exe", "Layout 001 0001")
        Threading.Thread.Sleep(1000)
        Assert.Equal("Layout 001 0001", File.ReadAllText(map & "args.txt").Trim)
    End Sub
End Class
