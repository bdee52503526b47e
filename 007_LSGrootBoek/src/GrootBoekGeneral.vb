' Keeps the ledger account names and the fixed-link table in shared arrays, and moves them between
' disk and memory. LeesGrootBoek fills grootBoek from one file and grootBoek2 from a second,
' taking either the master files or the current employer's files under Pad. SchrijfGrootBoek and
' SchrijfGrootBoek2 write them back, but choose the files by masterMuteer rather than by a
' parameter. Starter and SluitGrootboek copy settings between instellingen and gebruiker in
' multi-user mode, and SluitGrootboek then saves them. Every routine reports errors through ErPres
' after ErModule names it.
Imports SelnoDor

Module GrootBoekGeneral

    ''' <summary>
    ''' Entries are used from index 1 to 100, so an entry's index equals its account number and
    ''' index 0 stays empty.
    ''' </summary>
    Public grootBoek(100) As String
    ''' <summary>
    ''' Entries 1 to 20 hold account numbers as strings; index 0 is unused.
    ''' </summary>
    Public grootBoek2(20) As String
    Public grootBoek2Laatste As Integer
    Public wgNaam As String
    ''' <summary>
    ''' Chooses the master files over the employer's files when writing; reading takes its own
    ''' parameter instead.
    ''' </summary>
    Public masterMuteer As Boolean
    Public Sub Starter()
        Try
            Fase = 0
            ErBnaam = ""

            'bij multiuser terugschrijven juiste instellingen
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
        Catch ex As Exception
            ErModule = "GrootBoek - GrootBoekGeneral - Starter"
            ErPres()
        End Try
    End Sub

    Public Sub SluitGrootboek()
        Try
            ' Only the employer fields and the start screen setting are copied back here; the
            ' employee and button settings that Starter copied are not.
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "GrootBoek - GrootBoekGeneral - SluitGrootboek"
            ErPres()
        End Try
    End Sub

    Public Sub LeesGrootBoek(Optional masterGrootboek As Boolean = False)
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 10

            If masterGrootboek Then
                ErBnaam = Pad & "masgrt.fix"
            Else
                ErBnaam = Pad & WgNr & "\" & WgNr & "grt.dat"
            End If
            ' The file must hold at least 100 lines: at end of file ReadLine returns Nothing,
            ' Replace then throws, and the handler reports it with later entries left as they
            ' were. Quotes are stripped because the writers wrap every entry in them.
            Using sr As New IO.StreamReader(ErBnaam)
                For nn = 1 To 100
                    Fase = nn
                    grootBoek(nn) = sr.ReadLine.Replace(Chr(34), "")
                Next
            End Using
            Fase = 20
            If masterGrootboek Then
                ErBnaam = Pad & "masgrt2.fix"
            Else
                ErBnaam = Pad & WgNr & "\" & WgNr & "grt2.dat"
            End If
            Using sr As New IO.StreamReader(ErBnaam)
                Dim nn As Integer
                ' Reads until end of file rather than a fixed count; because grootBoek2 ends at
                ' index 20, a 21st line throws.
                Do Until sr.EndOfStream
                    nn += 1
                    grootBoek2(nn) = sr.ReadLine.Replace(Chr(34), "")
                Loop
                grootBoek2Laatste = nn
            End Using
        Catch ex As Exception
            ErModule = "GrootBoek - GrootBoekGeneral - LeesGrootBoek"
            ErPres()
        End Try
    End Sub
    Public Sub SchrijfGrootBoek()
        Try
            Fase = 0
            ErBnaam = ""

            If masterMuteer Then
                ErBnaam = Pad & "masgrt.fix"
            Else
                ErBnaam = Pad & WgNr & "\" & WgNr & "grt.dat"
            End If
            ' Overwrites the file with exactly 100 quoted lines, which matches the 100-line read.
            Using sr As New IO.StreamWriter(ErBnaam)
                For nn = 1 To 100
                    sr.WriteLine(Chr(34) & grootBoek(nn) & Chr(34))
                Next
            End Using
        Catch ex As Exception
            ErModule = "GrootBoek - GrootBoekGeneral - SchrijfGrootBoek"
            ErPres()
        End Try
    End Sub

    Public Sub SchrijfGrootBoek2()
        Try
            Fase = 0
            ErBnaam = ""

            If masterMuteer Then
                ErBnaam = Pad & "masgrt2.fix"
            Else
                ErBnaam = Pad & WgNr & "\" & WgNr & "grt2.dat"
            End If
            Using sr As New IO.StreamWriter(ErBnaam)
                ' Writes all 20 entries whatever grootBoek2Laatste holds, so a saved file always
                ' reads back with a count of 20.
                For nn = 1 To 20
                    sr.WriteLine(Chr(34) & grootBoek2(nn) & Chr(34))
                Next
            End Using
        Catch ex As Exception
            ErModule = "GrootBoek - GrootBoekGeneral - SchrijfGrootBoek2"
            ErPres()
        End Try
    End Sub
End Module
