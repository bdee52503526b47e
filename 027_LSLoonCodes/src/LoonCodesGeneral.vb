' Loads and saves the data of the pay-code module in module-level arrays that the rest of the
' module shares. Starter fills the fixed Srt table and the help path. The Lees routines then read
' the employer, pay-code, ledger and basis files into WG, LK1 to LK8, grootBoek and Grondslagen.
' They read either per-employer files under Pad & WgNr or master .fix files. SchrijfLoonCodes
' writes LK1 to LK8 back in the layout that LeesLoonCodes reads. Each routine sets ErBnaam to the
' file in use and, on failure, sets ErModule before calling ErPres.
Imports System.IO
Imports SelnoDor.GeneralFunctions

Friend Module LoonCodesGeneral
    Public quitingApplication As Boolean = False
    Public myHelpProvider As New System.Windows.Forms.HelpProvider
    Public gegevensGewijzigd As Boolean = False
    ''' <summary>
    ''' Srt is filled at indexes 0 to 21 and LK1 to LK8 at 0 to 99, one column each per pay code.
    ''' grootBoek and Grondslagen are filled only from index 1, so index 0 stays Nothing.
    ''' </summary>
    Public Srt(21), LK1(99), LK2(99), LK3(99), LK4(99), LK5(99), LK6(99), LK7(99), LK8(99), grootBoek(100), Grondslagen(10) As String
    ''' <summary>
    ''' Decides whether SchrijfLoonCodes writes the master file or the file of the current employer.
    ''' </summary>
    Public masterMuteer As Boolean
    Public wgNaam As String
    Public throughCode As Boolean
    Public currentLoonCode As Integer
    Public loonCodeAdvanced As Boolean
    Public koppeling As Integer
    Public IsEi As Boolean

    ''' <summary>
    ''' Builds the Srt table first. When multiUser equals the fixed literal, it copies six per-user
    ''' settings from gebruiker into instellingen. SluitLoonCodes copies four of them back.
    ''' </summary>
    Public Sub Starter()
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 848
            myHelpProvider.HelpNamespace = Pad + "lshelp13.chm"
            Call LoonCodesSoorten()
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
        Catch ex As Exception
            ErModule = "LoonCodes - LoonCodesGeneral - Starter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Each of the 22 entries is a fixed 31-character string, built from 10 digits, 15 J/N letters
    ''' and 6 closing characters.
    ''' </summary>
    Private Sub LoonCodesSoorten()
        Try
            Fase = 0
            ErBnaam = ""
            Srt(0) = "0000000000NNNNNNNNNNNNNNNRRNPR0"
            Srt(1) = "1100101011JNNNNNNJNNNNNNNRRJPR0"
            Srt(2) = "1100101011NJNNNNNJNNNNNNNRRJP10"
            Srt(3) = "1100101011NNJNNNNJNNNNNNNRRJPR0"
            Srt(4) = "1100101011NNNJNNNJNNNNNNNRRJP10"
            Srt(5) = "1100101011NNNNJNNJNNNNNNNRRNP21"
            Srt(6) = "1100101011NNNNNJNJNNNNNNNRRNPR1"
            Srt(7) = "0000100001NNNNNNNJNNNNNNNRRJPR0"
            Srt(8) = "1100101001NNNNNNNJNNNNNNNRRNPR1"
            Srt(9) = "1100101001NNNNNNJNNNNNNNNRRNPR1"
            Srt(10) = "1100101011JNNNNNNJNNNNNNNRRJPR0"
            Srt(11) = "0000100001NNNNNNNNNNNJNNNRRNMR0"
            Srt(12) = "0000000001NNNNNNNJJNNNNNNRRNPR0"
            Srt(13) = "0000000001NNNNNNNJNJNNNNNRRNPR0"
            Srt(14) = "0000101000NNNNNNNNNNNNNNNRRWPR0"
            Srt(15) = "0100101001NNNNNNNNNNNNNNJRRNMR0"
            Srt(16) = "0000000000NNNNNNNJNNNNNJNRRNPR0"
            Srt(17) = "0000000001NNNNNNNNNNNNNNNRRNPR0"
            Srt(18) = "0000000001NNNNNNNNNNNNNNNRRNMR0"
            Srt(19) = "1100100001JNNNNNNNNNNNNNNRRNPR0"
            Srt(20) = "0000000001NNNNNNNJNJNNNNNRRNPR0"
            Srt(21) = "0000000001NNNNNNNJNNNNNNNRRNPR0"
        Catch ex As Exception
            ErModule = "LoonCodes - LoonCodesGeneral - LoonCodesSoorten"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' LeesWgStam runs first, then the chosen file is read line by line. i1 is raised before each
    ''' store, so a three-line file fills WG(1) to WG(3). The code itself does not cap the line
    ''' count.
    ''' </summary>
    Public Sub LeesWerkgever(Optional ByVal masterLoonCodes As Boolean = False)
        Dim csvLoonCodes As String
        Dim i1 As Integer = 0

        Try
            Fase = 0
            ErBnaam = WgNr
            Call LeesWgStam()
            If masterLoonCodes = True Then
                ErBnaam = Pad & "maswg.fix"
            Else
                ErBnaam = Pad & WgNr & "\" & WgNr & "wg.dat"
            End If

            ' A missing file makes the StreamReader constructor throw, and the Catch then reports
            ' it. WG keeps whatever it held before.
            Using myReader As StreamReader = New StreamReader(ErBnaam)
                While Not myReader.EndOfStream
                    i1 = i1 + 1
                    csvLoonCodes = myReader.ReadLine()
                    WG(i1) = csvLoonCodes.Replace("""", "")
                End While
            End Using
        Catch ex As Exception
            ErModule = "LoonCodes - LoonCodesGeneral - LeesWerkgever"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads exactly 100 lines. Quotes are stripped before the split on ";", so a semicolon inside
    ''' a quoted field also splits. For example, "A";"B";...;"H" fills LK1(i)="A" through
    ''' LK8(i)="H".
    ''' </summary>
    Public Sub LeesLoonCodes(Optional ByVal masterLoonCodes As Boolean = False)

        Dim csvLoonCodes As String

        Try
            Fase = 0
            ErBnaam = ""
            If masterLoonCodes = True Then
                ErBnaam = Pad & "maslk.fix"
            Else
                ErBnaam = Pad & WgNr & "\" & WgNr & "lk.dat"
            End If
            Dim Voll() As String
            Using myReader As StreamReader = New StreamReader(ErBnaam)
                For i = 0 To 99
                    ' If the file ends early, ReadLine returns Nothing and Replace throws. A line
                    ' with fewer than eight fields throws on Voll. In both cases the rows already
                    ' read stay filled.
                    csvLoonCodes = myReader.ReadLine()
                    Voll = csvLoonCodes.Replace("""", "").Split(";")
                    LK1(i) = Voll(0)
                    LK2(i) = Voll(1)
                    LK3(i) = Voll(2)
                    LK4(i) = Voll(3)
                    LK5(i) = Voll(4)
                    LK6(i) = Voll(5)
                    LK7(i) = Voll(6)
                    LK8(i) = Voll(7)
                Next
            End Using
        Catch ex As Exception
            ErModule = "LoonCodes - LoonCodesGeneral - LeesLoonCodes"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills grootBoek(1) to grootBoek(100) from 100 lines. Fase holds the current line number, so
    ''' it shows which line was being read when an exception was thrown.
    ''' </summary>
    Public Sub LeesGrootBoek(Optional ByVal masterGrootboek As Boolean = False)
        Dim lijnGrootboek As String
        Dim i As Integer

        Try
            Fase = 0
            ErBnaam = ""
            Fase = 10
            If masterGrootboek = True Then
                ErBnaam = Pad & "masgrt.fix"
            Else
                ErBnaam = Pad & WgNr & "\" & WgNr & "grt.dat"
            End If

            Using myReader As StreamReader = New StreamReader(ErBnaam)
                For i = 1 To 100
                    Fase = i
                    lijnGrootboek = myReader.ReadLine()
                    grootBoek(i) = lijnGrootboek.Replace("""", "")
                Next
            End Using
        Catch ex As Exception
            ErModule = "LoonCodes - LoonCodesGeneral - LeesGrootBoek"
            ErPres()
        End Try
    End Sub
    'Grondslag bepaling
    Public Sub LeesGrondslagen()
        Dim lijnGrondslagen As String
        Dim i As Integer

        Try
            Fase = 0
            ErBnaam = Pad & WgNr & "\" & WgNr & "grsl.dat"
            If Not File.Exists(ErBnaam) Then
                ErBnaam = Pad & "grondslagen.fix"
            End If
            Using myReader As StreamReader = New StreamReader(ErBnaam)
                For i = 1 To 10
                    lijnGrondslagen = myReader.ReadLine()
                    Grondslagen(i) = lijnGrondslagen.Replace("""", "")
                Next
            End Using
        Catch ex As Exception
            ErModule = "LoonCodes - LoonCodesGeneral - LeesGrondslagen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes 100 lines, one per index 0 to 99. Each field is wrapped in quotes and the fields are
    ''' joined with ";", which matches what LeesLoonCodes parses. In LK8, commas become points, so
    ''' "12,5" is stored as "12.5".
    ''' </summary>
    Public Sub SchrijfLoonCodes()
        Dim scheider As String = ";"

        Try
            Fase = 0
            ErBnaam = ""
            If masterMuteer = True Then
                ErBnaam = Pad & "maslk.fix"
            Else
                ErBnaam = Pad & WgNr & "\" & WgNr & "lk.dat"
            End If
            ' Any existing file is removed, so the new file holds only the 100 rows written below.
            If File.Exists(ErBnaam) Then
                File.Delete(ErBnaam)
            End If
            Using myWriter As StreamWriter = New StreamWriter(ErBnaam)
                For i = 0 To 99
                    myWriter.WriteLine(Chr(34) & LK1(i) & Chr(34) & scheider & Chr(34) & LK2(i) & Chr(34) & scheider & Chr(34) & LK3(i) & Chr(34) & scheider & Chr(34) & LK4(i) & Chr(34) & scheider & Chr(34) & LK5(i) & Chr(34) & scheider & Chr(34) & LK6(i) & Chr(34) & scheider & Chr(34) & LK7(i) & Chr(34) & scheider & Chr(34) & LK8(i).Replace(",", ".") & Chr(34))
                Next
                myWriter.Flush()
            End Using
        Catch ex As Exception
            ErModule = "LoonCodes - LoonCodesGeneral - SchrijfLoonCodes"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Removes "LoonCodes" through ModuleUitLijst. Under the same multiUser check as Starter, it
    ''' copies back only the four employer and employee settings. It then writes instellingen for
    ''' gebruiker.
    ''' </summary>
    Public Sub SluitLoonCodes()
        Try
            Fase = 0
            ErBnaam = ""
            ModuleUitLijst("LoonCodes")
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
            End If
            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "LoonCodes - LoonCodesGeneral - SluitLoonCodes"
            ErPres()
        End Try
    End Sub
End Module
