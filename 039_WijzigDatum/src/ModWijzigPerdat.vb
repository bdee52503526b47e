' Holds the state that the forms share through public module variables, plus a helper that reads
' an employer name from a file. GetWerkgeverNaam returns the file's first line with quotes removed
' and trimmed.
Imports System.IO
Imports SelnoDor.GeneralFunctions


Module ModWijzigPerdat
    Public Reser(300) As String ' vrij speurwerk
    Public NrWa As Integer
    Public NrWaoBasis As Integer
    Public NrWaoDiff As Integer
    Public InhKeuze As Integer
    Public ProcOud As Integer
    Public ProcNw As Integer
    Public ProcOudTx As String
    Public ProcNwTx As String
    Public Keuze As Integer
    Public PeriodeKeuze As Boolean
    ''' <summary>
    ''' VB upper bounds are inclusive, so this is 10001 rows by 16 columns.
    ''' </summary>
    Public SlOud(10000, 15) As String
    Public Pvan As Integer
    Public Ptm As Integer
    Public BeginddDoen As Boolean = False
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
    Public Boekjaar As String
    Public Pass20 As Boolean
    ''' <summary>
    ''' Raw text of the old and new period date from Frm2Param.
    ''' </summary>
    Public DDoud As String
    Public DDnw As String
    Public PerNr As String
    Public Bron As String


    Public Function GetWerkgeverNaam(ByVal bestandNaam As String) As String
        Try
            Fase = 0
            ErBnaam = bestandNaam
            ' A missing file gives an empty name. An empty file makes ReadLine return Nothing, the
            ' Replace then fails, and the Catch also returns "".
            If Not IO.File.Exists(ErBnaam) Then Return ""


            Using sw As StreamReader = New StreamReader(ErBnaam)
                Return sw.ReadLine.Replace("""", "").Trim()
            End Using

        Catch ex As Exception
            ErModule = "LS_WijzigDatum - ModWijzigDatum - GetWerkgeverNaam"
            ErPres()
            Return ""

        End Try

    End Function
End Module
