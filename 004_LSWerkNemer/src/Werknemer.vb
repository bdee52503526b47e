' Holds the employee module's shared state as public module variables, plus routines to close the
' module and to load the country list. LeesLandenFix fills Landen from a text file. SluitWerkNemer
' takes the module out of the module list and saves user settings. StamKaartGegevens groups the
' fields of an employee record card.
Imports SelnoDor.GeneralFunctions

Module WerknemerGeneral

    Public ArbeidsVerhouding2 As Boolean

    Public AW As Integer
    Public Antw As System.Windows.Forms.DialogResult
    Public AV2Emp As String
    Public AV2Wg As String
    Public Landen As New List(Of String)
    Public NweEmp As Boolean
    Public quitingApplication As Boolean = False
    Public OpslNweEmp As Boolean
    ''' <summary>
    ''' Sized 3 by 31, with indices 0 to 2 and 0 to 30.
    ''' </summary>
    Public OriWlk(2, 30) As String
    Public VolgEmp As String
    Public WnHoogsteNieuwe As Integer
    Public ZFgrens As Double
    Public roosterUren As Double
    Public roosterDagen As Integer
    Public StatusImport As Boolean
    Public TabNr As Integer
    Public TG As Integer
    Public UnloadStopper As Boolean
    Public WGnaam As String

    Public CumEmp(211) As String 'Array om te bewaren oorspronkelijke cumulatiegegevens tbv PGB
    Public TydEmp(211) As String 'Array om tijdelijke waarden tijdens inlezen en schrijven emp
    Public Messkop As String
    Public Messbody As String
    Public PensBouw As Boolean
    Public PensSchoonmaak As Boolean
    Public PensZorg As Boolean
    Public PensDetail As Boolean
    Public PensUitzend As Boolean
    Public PensColland As Boolean
    Public SectorGrBlPl As Boolean
    Public AllesNaarVPmeld As Boolean

    ''' <summary>
    ''' Fase and ErBnaam are cleared first, so an error reported by ErPres carries no context left
    ''' over from earlier work.
    ''' </summary>
    Public Sub SluitWerkNemer()
        Try
            Fase = 0
            ErBnaam = ""

            ModuleUitLijst("Werknemer")
            lcSchrijfGebruikerEnInstellingen()
        Catch ex As Exception
            ErModule = "Werknemer - WerknemerGeneral - SluitWerkNemer"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads each line of landen.fix in the Pad folder with UTF-7 decoding, removes every double
    ''' quote and appends the line to Landen. The list is not cleared first, so a second call adds
    ''' every country again.
    ''' </summary>
    Public Sub LeesLandenFix()
        Try
            Fase = 0
            ErBnaam = Pad & "landen.fix"
            ' Fase is set before the file is opened, so a failure to open or read it is reported
            ' with this phase and the file name.
            Fase = 6

            Using MyReader = New System.IO.StreamReader(ErBnaam, System.Text.Encoding.UTF7)
                Do Until MyReader.EndOfStream
                    Landen.Add(MyReader.ReadLine().Replace("""", ""))
                Loop
            End Using
        Catch ex As Exception
            ErModule = "Werknemer - WerknemerGeneral - LeesLandenFix"
            ErPres()
        End Try
    End Sub
End Module

Public Structure StamKaartGegevens
    Dim naamWn As String
    Dim dienstVerband As String
    Dim invloedVerzekeringsPlicht As String
    Dim caoCode As String
    Dim codeLagerLoon As String
    Dim BepaaldeTijd As String
    Dim vrijstelling55Plus As Boolean
    Dim lkv As String
    Dim arbeidsGehandicaptenKorting As String
    Dim autoVanDeZaak As String
    Dim loonHeffingsKorting As String
    Dim tabelPeriode As String
    Dim SchriftelijkeAO As String
    Dim Jaarurennorm As Integer
    Dim Werkgeversbetaling As Integer
End Structure
