' Builds the lists of administrations and employees that the program shows, capping their size by
' counts derived from fixed character positions of the settings key. objListWerkGever.ReadFile
' takes entries from the global WGdex index, calling LeesWgDex first when WGDexlaatste is zero. It
' then drops entries by the user's access and block fields and, when an office code is given, by
' scanning the WG slots after LeesWgStam runs for each entry. objListWerkNemer.ReadFile reads one
' administration's emdex.dat file. Both record progress in the shared Fase, ErBnaam and ErModule
' globals, call ErPres on an exception and return Nothing.
Imports System.IO

Public Class objListWerkGever
    Public nummer As String
    Public naam As String
    Public groepsCode As String

    ''' <summary>
    ''' Returns Nothing both when the index stays empty and on any exception, so callers must check
    ''' for Nothing rather than for an empty list.
    ''' </summary>
    Public Function ReadFile(ByVal instellingen As objInstellingen, Optional gebruiker As objUser = Nothing, Optional ByVal Admikantoor As String = "") As List(Of objListWerkGever)
        Dim lijst As New List(Of objListWerkGever)
        Try
            Fase = 0
            ErBnaam = ""
            Dim Licentie As Integer
            ' The 16th key character (index 15, the same one Mid reads at position 16) selects the
            ' licence code: "A", "B" and "C" become 11, 12 and 13, and a digit is used as is; for
            ' example "7" gives 7, and GetAantalWerkgevers turns that into a cap of 50.
            If instellingen.sleutel.Substring(15, 1) = "A" Then
                Licentie = 11
            ElseIf instellingen.sleutel.Substring(15, 1) = "B" Then
                Licentie = 12
            ElseIf instellingen.sleutel.Substring(15, 1) = "C" Then
                Licentie = 13
            Else
                Licentie = ConvertToInt32(Mid(instellingen.sleutel, 16, 1))
            End If

            Dim aantal As Integer
            ' With keuzeMenu "16" aantal stays 0, so the cap check below is skipped and the loop
            ' takes every index entry.
            If instellingen.keuzeMenu <> "16" Then aantal = GetAantalWerkgevers(Licentie)
            If WGDexlaatste = 0 Then
                LeesWgDex()
                If WGDexlaatste = 0 Then
                    Return Nothing
                End If
            End If
            ' A count of 1 is turned into 0, which the loop treats as no cap. A licence count of 0
            ' with any other menu reaches the ElseIf, shows the message and sets WGDexlaatste to
            ' 0, giving an empty list.
            If aantal = 1 Then
                aantal = 0
            ElseIf instellingen.keuzeMenu <> "16" AndAlso WGDexlaatste > aantal Then
                MessageBox.Show("U heeft een licentie voor max. " & aantal & " administraties." & Environment.NewLine & "U heeft meer administraties maar die worden niet geïndexeerd." & Environment.NewLine & "Overleg met Renvofen voor een upgrade. ",
                             "LogiSal licentie", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' This writes the shared global, so later reads of WGDexlaatste elsewhere also see
                ' the capped count.
                WGDexlaatste = aantal
            End If

            For i = 1 To WGDexlaatste
                If aantal <> 0 AndAlso i > aantal Then Exit For
                Dim item As New objListWerkGever
                ' Each index entry holds a three-character number, one skipped separator character
                ' and the name; for example "012 Voorbeeld" gives nummer "012" and naam
                ' "Voorbeeld". An entry shorter than three characters throws and ends in the
                ' Catch.
                item.nummer = WGdex(i).Substring(0, 3)
                If WGdex(i).Length > 4 Then item.naam = WGdex(i).Substring(4)
                lijst.Add(item)

            Next
            If gebruiker IsNot Nothing AndAlso gebruiker.alleenToegangTot IsNot Nothing AndAlso gebruiker.alleenToegangTot.Trim.Length > 0 Then
                ' All the removal loops run backwards so RemoveAt does not shift the entries that
                ' are still to be visited.
                For i = lijst.Count - 1 To 0 Step -1
                    If lijst(i).nummer <> gebruiker.alleenToegangTot Then
                        lijst.RemoveAt(i)
                    End If

                Next
            End If
            If gebruiker IsNot Nothing Then
                For i = lijst.Count - 1 To 0 Step -1
                    ' Up to four blocked numbers per user are compared; Or evaluates all four
                    ' comparisons every time.
                    If lijst(i).nummer = gebruiker.administratieBlocked1 Or lijst(i).nummer = gebruiker.administratieBlocked2 Or lijst(i).nummer = gebruiker.administratieBlocked3 Or lijst(i).nummer = gebruiker.administratieBlocked4 Then
                        lijst.RemoveAt(i)
                    End If

                Next
            End If
            ' The office filter only runs for codes of two or more characters.
            If Admikantoor.Length > 1 Then
                Fase = 10
                Dim lenKantoor As Integer = Admikantoor.Length
                For i = lijst.Count - 1 To 0 Step -1
                    ' WgNr must be set before LeesWgStam is called, because the slots read below
                    ' come from WG after that call.
                    WgNr = lijst(i).nummer
                    ErBnaam = WgNr
                    Fase = 12
                    LeesWgStam()
                    Fase = 14
                    Dim gevonden As Boolean = False
                    ' j runs 50, 80, …, 890, so WG(52), WG(82), … WG(892) are tested as prefix
                    ' matches against the office code; the first match decides.
                    For j = 50 To 900 Step 30
                        If WG(j + 2).Length >= lenKantoor AndAlso WG(j + 2).Substring(0, lenKantoor) = Admikantoor Then
                            gevonden = True
                            ' For the plain "RENLAVIO" code, a slot equal to "RENLAVIO-BPFSGB" ends the search
                            ' as not found, and later slots are not checked.
                            If Admikantoor.StartsWith("RENLAVIO") And Admikantoor.Length < 10 Then
                                If WG(j + 2) = "RENLAVIO-BPFSGB" Then
                                    gevonden = False
                                    Exit For
                                End If
                            End If
                            Exit For
                        End If
                    Next
                    Fase = 16
                    If gevonden = False Then
                        lijst.RemoveAt(i)
                    End If
                Next
            End If
            Return lijst
        Catch ex As Exception
            ErModule = "DataClasses - Werkgever - ReadFile"
            ErPres()
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' ByRef is needed because OrderBy builds a new list that replaces the caller's variable; the
    ''' sort is stable, so equal keys keep their order.
    ''' </summary>
    Public Sub Sorteer(ByRef lijst As List(Of objListWerkGever), opNummer As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            If opNummer = True Then
                lijst = lijst.OrderBy(Function(GetItem) GetItem.nummer).ToList()
            Else
                lijst = lijst.OrderBy(Function(GetItem) GetItem.naam).ToList()
            End If
        Catch ex As Exception
            ErModule = "DataClasses - objListWerkGever - Sorteer"
            ErPres()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Maps the licence code to a maximum number of administrations; codes with no Case, such as 10
    ''' or 0, give 0.
    ''' </summary>
    Private Function GetAantalWerkgevers(licentie As Integer) As Integer
        Try
            Fase = 0
            ErBnaam = ""
            Select Case licentie
                Case 1
                    Return 2
                Case 2
                    Return 1
                Case 3
                    Return 1
                Case 4
                    Return 1
                Case 5
                    Return 10
                Case 6
                    Return 20
                Case 7
                    Return 50
                Case 8
                    Return 100
                Case 9
                    Return 1000
                Case 11
                    Return 2
                Case 12
                    Return 2
                Case 13
                    Return 2
                Case Else
                    Return 0
            End Select
        Catch ex As Exception
            ErModule = "DataClasses - objListWerkGever - GetAantalWerkgevers"
            ErPres()
            Return 0
        End Try

    End Function
End Class
Public Class objListWerkNemer
    Public nummer As String
    Public naam As String
    Public afdeling As String

    ''' <summary>
    ''' Returns an empty list when the licence message is shown, and Nothing only on an exception,
    ''' for example a missing file or a line shorter than four characters.
    ''' </summary>
    Public Function ReadFile(ByVal instellingen As objInstellingen, ByVal werkGeverNummer As String) As List(Of objListWerkNemer)
        Dim i As Integer
        Dim lijst As New List(Of objListWerkNemer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim werkNemer As String
            Dim licentie As String = instellingen.sleutel
            Dim aantalLicentie As Integer = GetAantalWerknemers(licentie)
            ErBnaam = Pad & werkGeverNummer & "\" & werkGeverNummer & "emdex.dat"
            ' And does not short-circuit, so the file is read completely even under menu "16".
            ' Under any other menu a licence count of 0 rejects every non-empty file.
            If File.ReadAllLines(ErBnaam).Length > aantalLicentie And instellingen.keuzeMenu <> "16" Then
                MessageBox.Show("U heeft een licentie voor max. " & aantalLicentie & " werknemer(s) per administratie." & Environment.NewLine & "Overleg met Renvofen voor een upgrade. ",
                              "LogiSal licentie", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Clears the shared employee count along with returning the empty list.
                EmpLaatste = 0
                Return lijst
            End If
            ErBnaam = Pad & werkGeverNummer & "\" & werkGeverNummer & "emdex.dat"
            Using sr As New StreamReader(ErBnaam)
                Do Until sr.EndOfStream
                    ' The per-line cap skips counts of 0 and 1. Because the check above already
                    ' returned for oversized files, it only stops reading under menu "16".
                    If aantalLicentie <> 0 And aantalLicentie <> 1 Then
                        If i = aantalLicentie Then
                            Exit Do
                        End If
                    End If
                    Dim item As New objListWerkNemer
                    ' Double quotes are removed first. The first four characters form the number,
                    ' and the name starts after one separator, so "0007 Voorbeeld" gives "0007"
                    ' and "Voorbeeld".
                    werkNemer = sr.ReadLine.Replace(Chr(34), "")
                    item.nummer = werkNemer.Substring(0, 4)
                    If werkNemer.Length > 5 Then item.naam = werkNemer.Substring(5).Trim
                    lijst.Add(item)
                    i = i + 1
                Loop
            End Using
            Return lijst
        Catch ex As Exception
            ErModule = "DataClasses - objListWerkNemer - ReadFile"
            ErPres()
            Return Nothing
        End Try
    End Function
    Public Sub Sorteer(ByRef lijst As List(Of objListWerkNemer), opNummer As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            If opNummer = True Then
                lijst = lijst.OrderBy(Function(GetItem) GetItem.nummer).ToList()
            Else
                lijst = lijst.OrderBy(Function(GetItem) GetItem.naam).ToList()
            End If
        Catch ex As Exception
            ErModule = "DataClasses - objListWerkNemer - Sorteer"
            ErPres()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Two key layouts are handled: an "8" at index 2 takes the digit at index 3 times 500, and
    ''' otherwise the code at index 15 is mapped as for administrations.
    ''' </summary>
    Private Function GetAantalWerknemers(licentie As String) As Integer

        Try
            Fase = 0
            ErBnaam = ""
            Dim Licentie2 As Integer = 0
            If licentie.Substring(2, 1) = "8" Then
                ' For example a digit "5" gives 2500. A non-digit makes CInt throw, and the Catch
                ' then returns 0.
                Return (CInt(licentie.Substring(3, 1)) * 500)
            End If
            If licentie.Substring(15, 1) = "A" Then
                Licentie2 = 11
            ElseIf licentie.Substring(15, 1) = "B" Then
                Licentie2 = 12
            ElseIf licentie.Substring(15, 1) = "C" Then
                Licentie2 = 13
            Else
                Licentie2 = ConvertToInt32(Mid(licentie, 16, 1))
            End If

            Select Case Licentie2
                Case 1
                    Return 1
                Case 2
                    Return 1
                Case 3
                    Return 5
                Case 4
                    Return 50
                Case 5
                    Return 50
                Case 6
                    Return 50
                Case 7
                    Return 100
                Case 8
                    Return 250
                Case 9
                    Return 10000
                Case 11
                    Return 5
                Case 12
                    Return 5
                Case 13
                    Return 50
                Case Else
                    Return 0
            End Select

        Catch ex As Exception
            ErModule = "DataClasses - objListWerkNemer - GetAantalWerknemers"
            ErPres()
            Return 0
        End Try

    End Function
End Class
