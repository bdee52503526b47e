' Holds the shared state for the end-levy screens and loads two comma-separated files per employer
' into fixed two-dimensional string tables. StartDezeModule picks help identifiers from the menu
' choice, reads general percentages and, in multi-user mode, copies the user's preferences into
' the settings. SluitEindHeffingen copies most of them back and writes the settings file.
' EindheffingenHalen and SubsidiesHalen each clear their table and then fill it from row 1 and
' column 1, so row 0 and column 0 stay unused. A missing file or folder just leaves the table
' empty, without an error report.
Option Strict Off
Option Explicit On

Imports System.IO
Imports SelnoDor

Module ModBas

    Public PerDatum, WGnaam As String
    Public MessKop, MessBody As String
    Public Antw As DialogResult
    Public SoortOptie, CBO, ETel, InhNr, AW, EHBLaatste, Volg, EmpSelLaatste, SBlaatste As Integer
    Public DDnu, InpBoxDefault, InpBoxAntw As String
    Public EmoluStoppen, KeuzeEH, LFase, AowRechtPD As Boolean
    Public ByzOT, ByzLH, Jaarloon As Double
    Public myHelpProvider As New System.Windows.Forms.HelpProvider()
    Public OTp(20) As Double
    Public LHp(14, 8) As Double
    Public GHp(6, 12) As Double
    Public EN(100) As String
    ''' <summary>
    ''' Sized 1001 by 16, which is 16016 elements, the count cleared in EindheffingenHalen.
    ''' </summary>
    Public EHB(1000, 15) As String
    ''' <summary>
    ''' Sized 1001 by 6, which is 6006 elements, the count cleared in SubsidiesHalen.
    ''' </summary>
    Public SB(1000, 5) As String
    Public EFix(70, 7) As Double
    Public EfixJan(70, 7) As Double
    Public EfixApril(70, 7) As Double
    Public EfixJuli(70, 7) As Double
    Public EmpSel(10000) As String
    Public VanPag, NaarPag As Integer
    Public VorigeEmp, HelpAdres, HelpContextID As String


    Public Sub StartDezeModule()
        Try
            If instellingen.keuzeMenu = "21" Then
                HelpAdres = "afdrachtvermindering-logisal"
                HelpContextID = "8240"
            Else
                HelpAdres = "eindheffing-logisal"
                HelpContextID = "8230"
            End If
            ErBnaam = "leesAlgpercFix"
            LeesAlgpercFix()
            ditJaar = Convert.ToInt32(AP(33))
            ' Only for this multi-user code are per-user values copied in. Otherwise the settings
            ' keep their own values.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
        Catch ex As Exception
            ErModule = "EindHeffingen - ModBas- StartDezeModule"
            ErPres()
        End Try
    End Sub
    Public Sub EindheffingenHalen()

        Dim Ar() As String
        Dim ly, lt, t As Integer

        Try
            Fase = 1
            ' Clearing every element first keeps rows from an earlier, longer file from lingering.
            Array.Clear(EHB, 0, 16016)
            EHBLaatste = 0
            ErBnaam = Pad & WgNr & "\" & WgNr & "EINDH.DAT"
            Fase = 3

            Using rKlant As New StreamReader(ErBnaam)
                Do Until rKlant.EndOfStream
                    ' Quotes are stripped before splitting on commas. For example, the line
                    ' "12","Lunch" becomes the fields 12 and Lunch in columns 1 and 2.
                    Ar = rKlant.ReadLine.Replace("""", "").Split(",")
                    ly = ly + 1
                    lt = 0
                    For t = 0 To Ar.Length - 1
                        lt = lt + 1
                        ' Leaves the current row and column in ErBnaam, so the position is known
                        ' if an index past 1000 rows or 15 fields throws.
                        ErBnaam = "ly " & ly.ToString & "  lt " & lt.ToString
                        EHB(ly, lt) = Ar(t)
                    Next
                    Fase = 103
                    ' Ends equal to the number of lines read. An empty file leaves it at 0.
                    EHBLaatste = ly
                Loop
            End Using

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - Eindheffingenhalen"
            EHBLaatste = 0
            ' A missing file or folder means no data: the count stays 0 and nothing is shown. Any
            ' other failure goes to ErPres.
            If TypeOf ex Is FileNotFoundException OrElse TypeOf ex Is DirectoryNotFoundException Then
                Err.Clear()
            Else
                ErPres()
            End If
        End Try
    End Sub


    Public Sub SubsidiesHalen()

        Dim Ar() As String
        Dim ly, lt, t As Integer

        Try
            Fase = 1
            ' Empties all 1001 by 6 elements before reloading.
            Array.Clear(SB, 0, 6006)
            ErBnaam = Pad & WgNr & "\" & WgNr & "SUBS.DAT"
            Fase = 3

            Using rKlant As New StreamReader(ErBnaam)
                Do Until rKlant.EndOfStream
                    Ar = rKlant.ReadLine.Replace("""", "").Split(",")
                    ly = ly + 1
                    lt = 0
                    For t = 0 To Ar.Length - 1
                        lt = lt + 1
                        ErBnaam = "ly " & ly.ToString & "  lt " & lt.ToString
                        ' Same layout as EHB, but with at most 5 fields per line.
                        SB(ly, lt) = Ar(t)
                    Next
                    Fase = 103
                    SBlaatste = ly
                Loop
            End Using

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - Subsidieshalen"
            SBlaatste = 0
            If TypeOf ex Is FileNotFoundException OrElse TypeOf ex Is DirectoryNotFoundException Then
                Err.Clear()
            Else
                ErPres()
            End If
        End Try
    End Sub

    Public Sub SluitEindHeffingen()
        Try
            Fase = 0
            ErBnaam = ""
            ' Mirrors the copy made in StartDezeModule, except that KnoppenHoofdmenu is not copied
            ' back.
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            ' Writes the settings in every mode, not only in multi-user mode.
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "EindHeffingen - ModBas- SluitEindHeffingen"
            ErPres()
        End Try
    End Sub


End Module
