Imports System.IO

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A fresh data folder for one test: the shipped data/ copied into a new folder under the
''' case-insensitive view that .ci/run mounts (SELNODOR_VIEW), else under the temp folder, and made
''' the suite's Pad.
''' </summary>
Public Module SelnoDorTestData
    Public Function MaakDataMap() As String
        Dim basis As String = If(Environment.GetEnvironmentVariable("SELNODOR_VIEW"), Path.GetTempPath())
        Dim map As String = Path.Combine(basis, "tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(map)
        Dim bron As String = Path.Combine(Path.GetDirectoryName(GetType(SelnoDorTestData).Assembly.Location), "..", "..", "..", "data")
        For Each bestand As String In Directory.GetFiles(bron)
            File.Copy(bestand, Path.Combine(map, Path.GetFileName(bestand)))
        Next
        GeneralFunctions.Pad = map & Path.DirectorySeparatorChar
        Return GeneralFunctions.Pad
    End Function
End Module
