' Module-level public fields hold shared state for a premium correction, and the one function
' reads the employer name as the first line of a file, with double quotes removed and trimmed.
Imports SelnoDor.GeneralFunctions

Module ModPremieKorr
    Public Reser(300) As String
    Public NrWa As Integer
    Public NrAof As Integer
    ''' <summary>
    ''' Visual Basic bounds are inclusive, so each of these arrays has 10001 rows of 16 columns.
    ''' </summary>
    Public SlOud(10000, 15) As String
    Public SlNw(10000, 15) As String
    Public NrWaoDiff As Integer
    Public InhKeuze As Integer
    Public ProcOud As Double
    Public ProcNw As Double
    Public ProcOudTx As String
    Public ProcNwTx As String
    Public Keuze As Integer
    Public PeriodeKeuze As Boolean
    Public Pvan As Integer
    Public Ptm As Integer
    Public DDvan As Date
    Public DDtm As Date
    Public ChInhNr As Integer
    Public EmpDeelOok As Boolean
    Public SRchange As Boolean
    Public GaatOmSector As Boolean
    Public SectOud As String
    Public SectNieuw As String
    Public WgNaam As String
    Public Reeks As Integer
    Public T As Integer
    Public Y As Integer

    Public Function GetWerkgeverNaam(bestandNaam As String) As String
        Try
            Fase = 0
            ErBnaam = bestandNaam
            If Not IO.File.Exists(ErBnaam) Then Return ""
            Using sr = New IO.StreamReader(ErBnaam)
                ' An empty file makes ReadLine return Nothing, and the Replace call then throws.
                ' The Catch block handles it and returns an empty string.
                Return sr.ReadLine().Replace(Chr(34), "").Trim()
            End Using
        Catch ex As Exception
            ' ErModule and ErBnaam are set before ErPres runs.
            ErModule = "LS_PremieKorr - ModPremieKorr - GetWerkgeverNaam"
            ErPres()
            Return ""
        End Try
    End Function

End Module
