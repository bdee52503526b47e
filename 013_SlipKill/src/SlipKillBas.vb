' Shared state for the program lives here as module-level globals: salary-code tables, employer
' name, roster figures and mode flags. VerwijderBoekingenEmp deletes one employee's booking file,
' using the path globals Pad, WgNr and EmpNr, which must be set before the call.
' objSlipsTeVerwijderen holds one slip's fields as strings.
Imports SelnoDorDataClasses.clsWerknemers
Imports SelnoDorDataClasses.clsWerkgevers
Imports SelnoDorDataClasses.clsPeriodeSalarisSlips
Imports SelnoDor.GeneralFunctions

Public Class objSlipsTeVerwijderen
    Public werkGeverNummer As String
    Public werkNemerNummer As String
    Public periode As String
    Public periodeDatum As String
    Public nettoBedrag As String
    Public eersteLoonCode As String
    Public bedrag As String
    Public productieDatum As String
    Public boeking As Integer ' the booking's number in the slip file, counted as LeesBoeking does
    ''' <summary>
    ''' Starts False, so a row is kept until something sets this flag.
    ''' </summary>
    Public verwijderen As Boolean = False
End Class
Module SlipKillBas
    Public myHelpProvider As New HelpProvider
    ''' <summary>
    ''' VB array bounds are inclusive, so EN(100) holds 101 elements, indices 0 to 100.
    ''' </summary>
    Public EN(100), OriWlk(2, 30), CumEmp(211), TydEmp(211) As String
    Public SK(100) As String ' SALARIS KODE
    Public DS(100, 100) As String '  SALARIS KODE , KODE OMS
    Public AW As Integer   ' aantal weken loon
    Public NweEmp As Boolean
    Public SKteller, DSteller As Integer
    Public ZFgrens As Double
    Public WGnaam As String
    Public ArbeidsVerhouding2 As Boolean
    Public AV2Emp, AV2Wg As String
    Public TabNr As Integer
    Public VolgEmp As String   ' VOLGENDE EMP WAT AFKOMSTIG MOET ZIJN VAN Vast of Flex TAB.
    Public SectorBouw As Boolean
    Public UnloadStopper As Boolean
    Public AllesNaarVPmeld As Boolean
    Public VolOpslag As Double
    Public OpslNweEmp As Boolean
    Public WnHoogsteNieuwe As Integer
    Public roosterUren As Double
    Public roosterDagen As Integer
    Public Sub VerwijderBoekingenEmp(Optional ByVal AlleEmps As Boolean = True)
    Try
    Fase = 426  ' Verwijder Boekingen werknemer
    ' With WgNr "12" and EmpNr "7", the file is Pad followed by 12\12SL7.dat.
    Bnaam = Pad & WgNr & "\" & WgNr & "SL" & EmpNr & ".dat"
    ErBnaam = Bnaam
        ' A missing or locked file raises here, jumping to the message with Fase still 426.
        Kill(Bnaam)    ' Boekingen Werknemer weg...
    Fase = 499
    Catch ex As Exception
        MsgBox("Verwijderen boekingen werknemer niet gelukt: " & Fase.ToString & " - " & ErBnaam)
    End Try
    End Sub
    Public TG As Integer
    Public MessKop, MessBody, InpBoxDefault, InpBoxAntw As String

    Public Antw As DialogResult
End Module
