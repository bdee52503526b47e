' Starts the settings program, opens the form chosen by instellingen.keuzeMenu, and builds the
' report objects those forms print from fixed-layout text files under pad and under the folders
' pad & WgNr. Each report builder calls LeesFondsen first, so that LvP6 row numbers stored
' elsewhere resolve to funds. The werkgever loops walk WGdex(1..WGDexlaatste) and set WgNr before
' calling LeesWgStam, while the file scanners share BER, P1, P2 and AzlPnr through ZoekInX and
' IndexeerPaAzl. Most routines catch every exception, name it in ErModule and report it through
' ErPres, so callers get partly filled results instead of exceptions.
Imports System.IO
Imports LogiSalCustomControls.clsTabNavButtons
Imports LogiSalClasses.frmOpstartcLasses
Imports LogiSalClasses.clsBaseOpstart
Imports LS_Instellingen.frmInstellingen
Imports SelnoDor.GeneralFunctions


Module InstellingenAlgemeen

#Region "variables"
    Public WgDirectorylaatste As Integer
    Public Engels As Boolean
    Public mailBestandNaam As String
    Public periode1 As Integer
    Public periode2 As Integer
    ''' <summary>
    ''' ZoekInX sets P1 to the 1-based position just after the first "&gt;" in the matched BER line
    ''' and P2 to the next "&lt;" after it, so Mid(line, P1, P2 - P1) yields the element's inner
    ''' text.
    ''' </summary>
    Public P1 As Integer
    Public P2 As Integer
    ''' <summary>
    ''' IndexeerPaAzl sets this to a two-character period number, and IndexeerPensioenAangifte reads
    ''' it straight back as the tijdvak of the file it is indexing.
    ''' </summary>
    Public AzlPnr As String
    ''' <summary>
    ''' Starter points its HelpNamespace at the help file under pad.
    ''' </summary>
    Public myHelpProvider As New HelpProvider

    ''' <summary>
    ''' Slots 1 to 10 hold the lines of mail.fix; slot 0 is neither read nor written by
    ''' LeesMailGegevens or SchrijfmailGegevens.
    ''' </summary>
    Public BasisGegevens(10) As String
    Public SV(200) As String

#End Region

    ''' <summary>
    ''' Runs the start-up routines once, then opens one form according to instellingen.keuzeMenu; a
    ''' value not listed in the Select Case opens nothing, and Main simply returns.
    ''' </summary>
    Sub Main()
        Try
            fase = 0
            Erbnaam = ""

            ' StarterAlGedaan keeps StartAltijd and Starter from running again if Main is entered
            ' a second time, and StartAltijd always runs before Starter.
            If Not StarterAlGedaan Then
                Call StartAltijd()
                Call Starter()
                StarterAlGedaan = True
            End If

            ' There are two launch styles. Application.Run(form) ends the message loop when that
            ' form closes. Show followed by a bare Application.Run() keeps the loop going until
            ' Application.Exit or ExitThread is called, however the form closes. Cases that print
            ' first build the report object and pass it in through the SetPrint... property before
            ' the form is shown.
            Select Case instellingen.keuzeMenu
                Case "VanJaarX"
                    Dim A As New frm_Reorg
                    A.Show()
                    ' If quitingApplication has been set by the time the form is shown, Main
                    ' returns without entering a message loop.
                    If quitingApplication Then
                        Exit Sub
                    End If
                    Application.Run()
                Case "3"
                    Dim A As New frm_JaarBestand
                    A.Show()
                    Application.Run()
                Case "4"
                    ' Passing frm_Reorg uses the form's default instance, so closing that form
                    ' ends the application loop.
                    Application.Run(frm_Reorg)
                Case "9"
                    Application.Run(frm_MinimumLonen)
                Case "10"
                    ' WGdex is put in the werkgever order chosen in the settings before the
                    ' checklist form runs.
                    Call SorteerWg()
                    Application.Run(frm_CheckList)
                Case "13"
                    Dim A As New frm_JaarBestandPrint With {.SetPrintgegevens = GetJaarBestandGegevens()}
                    A.Show()
                    Application.Run()
                Case "16"
                    Dim A As New frm_DeleteWerkgever
                    A.Show()
                    If quitingApplication Then
                        Exit Sub
                    End If
                    Application.Run()
                Case "26"
                    ' Cases 26 and 31 build the same alphabetical fund list.
                    Dim A As New frm_FondsenLijst With {.SetPrintGegevens = GetFondsenGegevens()}
                    A.Show()
                    Application.Run()
                Case "27"
                    Application.Run(frm_SectorCodesLijst)
                Case "28"
                    ' Cases 28 and 32 run the same code; GetPensioenLoonGegevens reads keuzeMenu
                    ' itself to choose between the loonaangiften checklist (28) and the
                    ' pensioenaangiften checklist (32).
                    Call SorteerWg()
                    Dim A As New frm_CheckLoonAangiftes With {.SetPrintGegevens = GetPensioenLoonGegevens()}
                    A.Show()
                    Application.Run()
                Case "29"
                    Application.Run(frm_CheckBoekingenKies)
                Case "30"
                    Dim A As New frm_BrancheMasterFondsen With {.SetPrintGegevens = GetBrancheMasterGegevens()}
                    A.Show()
                    Application.Run()
                Case "31"
                    Dim A As New frm_FondsenLijst With {.SetPrintGegevens = GetFondsenGegevens()}
                    A.Show()
                    Application.Run()

                Case "32"
                    Call SorteerWg()
                    Dim A As New frm_CheckLoonAangiftes With {.SetPrintGegevens = GetPensioenLoonGegevens()}
                    A.Show()
                    Application.Run()

            End Select

        Catch ex As Exception
            ErModule = "Instellingen - Main - StartAltijd"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Sorts WGdex(1..WGDexlaatste), whose entries begin with a three-character number, a separator
    ''' and a name. With werkGeverVolgorde "1", each entry is temporarily rotated so that the name
    ''' comes first, the list is sorted, and each entry is rotated back. With any other value,
    ''' entries are sorted as they stand, which orders them by their leading number.
    ''' </summary>
    Public Sub SorteerWg()
        Try
            Fase = 323
            If instellingen.werkGeverVolgorde = "1" Then
                Fase = 325
                For A = 1 To WGDexlaatste
                    ' Five trailing spaces make every entry long enough for Substring(4) and
                    ' Substring(0, 3) below, so a short entry does not throw.
                    WGdex(A) += "     "
                Next
                For A = 1 To WGDexlaatste
                    ' Example: "012 Bakker" is padded to "012 Bakker     " (15 characters) and
                    ' becomes "Bakker      012", so the name is the sort key.
                    WGdex(A) = WGdex(A).Substring(4) & " " & WGdex(A).Substring(0, 3)
                Next
                Fase = 327
                ' The sorted range starts at index 0, so element 0 takes part in the sort even
                ' though the loops only touch 1..WGDexlaatste.
                Array.Sort(WGdex, 0, WGDexlaatste + 1)
                For A = 1 To WGDexlaatste
                    ' Rotates each entry back: the last three characters return to the front, and
                    ' Length - 8 characters of the rest are kept, so the example becomes "012
                    ' Bakker " with one padding space still attached.
                    WGdex(A) = WGdex(A).Substring(WGdex(A).Length - 3) & " " & WGdex(A).Substring(0, WGdex(A).Length - 8)
                Next
            Else
                Fase = 333
                Array.Sort(WGdex, 0, WGDexlaatste + 1)
            End If

        Catch ex As Exception
            ErModule = "Instellingen - Main - SorteerWg"
            ErPres()

        End Try

    End Sub
    ''' <summary>
    ''' When instellingen.multiUser holds the value tested here, the last-opened and sort-order
    ''' preferences for werkgevers and werknemers are taken from gebruiker; SluitInstellingen copies
    ''' the same four values back before saving.
    ''' </summary>
    Sub Starter()
        Try
            fase = 0
            Erbnaam = ""

            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
            End If

            fase = 30

            myHelpProvider.HelpNamespace = pad & "lshelp13.chm"
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - Starter"
            ErPres()

        End Try
    End Sub

#Region "lees/schrijf/sort/zoek e.d."

    ''' <summary>
    ''' Reads mail.fix line by line into BasisGegevens from slot 1 onward, removing every double
    ''' quote. A file with more than ten lines raises an index error on the eleventh line; the catch
    ''' reports it, and the first ten slots stay filled.
    ''' </summary>
    Public Sub LeesMailGegevens()
        Dim I% = 1

        Try
            fase = 0
            Erbnaam = pad & "mail.fix"

            ' Erbnaam is set before the file is opened so that an error report names the file that
            ' failed.
            Using MyFile As New StreamReader(ErBnaam)
                Do While Not MyFile.EndOfStream
                    BasisGegevens(I) = MyFile.ReadLine.Replace(Chr(34), "")
                    I += 1
                Loop
            End Using

        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - LeesMailGegevens"
            ErPres()

        End Try

    End Sub
    ''' <summary>
    ''' Wraps slots 1 to 10 in double quotes and writes them as ten lines to mail.fix, the layout
    ''' LeesMailGegevens strips again. The quotes are added to the array itself, so a second call
    ''' without rereading the file writes doubled quotes, and an empty or Nothing slot is written as
    ''' two quote characters.
    ''' </summary>
    Public Sub SchrijfmailGegevens()

        Try
            fase = 0

            Erbnaam = pad & "mail.fix"
            fase = 10

            ' GetLength(0) - 1 is 10 for this eleven-slot array, so this loop and the write loop
            ' cover the same slots.
            For I = 1 To BasisGegevens.GetLength(0) - 1
                BasisGegevens(I) = Chr(34) & BasisGegevens(I) & Chr(34)
            Next

            fase = 20

            Using MyFile As New StreamWriter(ErBnaam)
                For I = 1 To 10
                    MyFile.WriteLine(BasisGegevens(I))
                Next
            End Using

        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - SchrijfmailGegevens"
            ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' Loads fondsen.fix into LvP6, one row per line starting at row 1, and sets LvpLaatste to the
    ''' row count; reading stops at the first line containing "EINDE". Each line is split on ";",
    ''' every field but the last goes into columns 1 upward, and "Niet ingesteld" is stored as "0",
    ''' so "A;B;Niet ingesteld;" fills columns 1 to 3 with "A", "B" and "0". Row numbers matter,
    ''' because other data refers to funds by their LvP6 row.
    ''' </summary>
    Public Sub LeesFondsen()
        Dim plaats%

        Dim Ber As String
        Dim Lid As String()
        Dim Gegeven As String
        Dim LvPlaats% = 1

        Try
            fase = 0
            Erbnaam = pad & "fondsen.fix"
            Using MyFile As New StreamReader(ErBnaam)
                Do While Not MyFile.EndOfStream
                    Ber = MyFile.ReadLine
                    plaats = Ber.IndexOf("EINDE") : If plaats <> -1 Then Exit Do 'EINDE INDICATOR

                    Lid = Ber.Split(";")

                    ' The final split element is skipped; for a line ending in ";" that is the
                    ' empty piece after the last separator.
                    For I = 0 To Lid.GetLength(0) - 2
                        Gegeven = If(Lid(I) = "Niet ingesteld", "0", Lid(I))
                        LvP6(LvPlaats, I + 1) = Gegeven
                    Next

                    LvPlaats += 1
                Loop
            End Using
            ' This is only reached after a complete read; when an error interrupts the loop,
            ' LvpLaatste keeps its earlier value.
            LvpLaatste = LvPlaats - 1
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - LeesFondsen"
            ErPres()

        End Try
    End Sub
    Public Function GetBoekJaar() As String
        Try
            fase = 0
            Erbnaam = pad & "algperc.fix"

            GetBoekJaar = IO.File.ReadAllLines(Erbnaam)(32)
        Catch ex As Exception
            ErModule = "Instellingen - instellingenAlgemeen - GetBoekJaar"
            ErPres()
            GetBoekJaar = ""
        End Try
    End Function
    ''' <summary>
    ''' Exchange sort of rows 1..lastRow on column columnIndex, comparing upper-cased values with
    ''' VB's &lt; operator, whose ordering follows the project's Option Compare setting. Whole rows
    ''' are swapped across columns 1..lastColumn, and column 0 never moves. Omitting lastRow leaves
    ''' it 0, which returns at once, and the nested loops make the sort quadratic in the row count.
    ''' A Nothing cell in the sort column throws on ToUpper, and the catch leaves the array partly
    ''' sorted.
    ''' </summary>
    Public Sub SortMultiArray(ByRef array As String(,), columnIndex As Integer, lastColumn As Integer, Optional lastRow As Integer = Nothing)
        Dim wissel As String

        Try
            fase = 0
            Erbnaam = ""

            If lastRow = Nothing Then Exit Sub

            For Index As Integer = 1 To lastRow
                For IndexTegen As Integer = Index + 1 To lastRow
                    If array(IndexTegen, columnIndex).ToUpper < array(Index, columnIndex).ToUpper Then
                        For x = 1 To lastColumn
                            wissel = array(Index, x)
                            array(Index, x) = array(IndexTegen, x)
                            array(IndexTegen, x) = wissel
                        Next
                    End If
                Next
            Next

        Catch ex As Exception
            ErModule = "Instellingen - instellingenAlgemeen - SortMultiArray"
            ErPres()

        End Try
    End Sub



#End Region

#Region "print"

    ''' <summary>
    ''' Sets Erbnaam to fondsen.fix for error reporting and hands the reading to LeesFondsen2006
    ''' with False and an empty string.
    ''' </summary>
    Public Sub LeesSectorCodes()

        Try
            fase = 0
            Erbnaam = pad & "fondsen.fix"

            fase = 10
            LeesFondsen2006(False, "")

        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - LeesSectorCodes"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Builds the alphabetical fund list: reloads LvP6 from fondsen.fix, sorts the rows by column 2
    ''' over columns 1 to 23, and turns each row into one objFondsGegevens. On an error, the list
    ''' built so far is returned.
    ''' </summary>
    Private Function GetFondsenGegevens() As objFondsen
        Dim printFondsen As New objFondsen
        Dim printOneFondsen As objFondsGegevens
        Dim sector$

        Try
            fase = 0
            Erbnaam = ""

            printFondsen.reportTitel = "Lijst op alfabet van de fondsen."
            printFondsen.printDatum = " Geprint op " & Date.Today.ToLongDateString & " " & TimeOfDay.ToLongTimeString

            LeesFondsen()
            SortMultiArray(LvP6, 2, 23, LvpLaatste)

            Dim vergelijk$ = ""

            For i = 1 To LvpLaatste

                vergelijk = LvP6(i, 4)
                ' The "WNSWA*" test must come before the plain "WNS" test, because "WNSWA*"
                ' contains "WNS". For such rows, the last five characters of column 15 become "SR"
                ' plus three characters, "-" and two more, so a value ending in "12345" gives
                ' "SR123-45". A column 15 shorter than five characters throws and ends the list.
                If vergelijk.IndexOf("WNSWA*") <> -1 Then
                    sector = LvP6(i, 15).Substring(LvP6(i, 15).Length - 5)
                    sector = "SR" & sector.Substring(0, 3) & "-" & sector.Substring(sector.Length - 2)
                ElseIf vergelijk.IndexOf("WNS") <> -1 Then
                    sector = ""
                Else
                    sector = LvP6(i, 4)
                End If
                ' Columns 5 and 6 are passed to FormatNumber with 2, and columns 7 and 8 with 4,
                ' as the second argument; column 2 supplies the name, 3 the jaar, 12 the leeftijd
                ' and 1 the controle value.
                printOneFondsen = New objFondsGegevens With {.naam = LvP6(i, 2), .sector = sector, .franchise = FormatNumber(LvP6(i, 5), 2, False, False, False, 0),
                    .maximum = FormatNumber(LvP6(i, 6), 2, False, False, False, 0), .percentageWerkGever = FormatNumber(LvP6(i, 7), 4, False, False, False, 0),
                    .percentageWerkNemer = FormatNumber(LvP6(i, 8), 4, False, False, False, 0), .leeftijd = LvP6(i, 12), .jaar = LvP6(i, 3), .controle = LvP6(i, 1)}
                printFondsen.listFondsen.Add(printOneFondsen)
            Next

            GetFondsenGegevens = printFondsen

        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - GetFondsenGegevens"
            ErPres()
            GetFondsenGegevens = printFondsen
        End Try
    End Function
    Private Function GetBrancheMasterGegevens() As objBrancheMasterFondsen
        Dim printGegevens As New objBrancheMasterFondsen
        Dim bestandsAantal%
        ' Holds up to 200 matching file names in column 1, starting at row 1; a 201st match
        ' throws, and the report comes back with no deduction rows.
        Dim sortArray(200, 2) As String
        Dim plaats%, Gegeven$
        Dim eerste As Boolean, positie%, wnswaRegel%

        Try
            fase = 0
            Erbnaam = ""

            printGegevens.reportTitel = "Branchemaster fondsen"
            printGegevens.printDatum = " Geprint op " & Date.Today.ToLongDateString & " " & TimeOfDay.ToLongTimeString
            printGegevens.info = "SR = Sectorcode(3) en risicogroep(2)"

            LeesFondsen()

            fase = 10
            For Each bestand As String In Directory.GetFiles(pad)
                ' Only the last three characters are compared, so a name ending in "BRA" without a
                ' dot also matches.
                If bestand.Substring(bestand.Length - 3).ToUpper = "BRA" Then
                    bestandsAantal += 1
                    sortArray(bestandsAantal, 1) = bestand
                End If
            Next

            For I = 1 To bestandsAantal
                plaats = 0
                positie = 0
                eerste = False : wnswaRegel = 0
                Erbnaam = sortArray(I, 1)
                Using MyFile As New StreamReader(ErBnaam)
                    Do While Not MyFile.EndOfStream
                        plaats += 1
                        Gegeven = MyFile.ReadLine.Replace(Chr(34), "")

                        If plaats <= 950 Then
                            WG(plaats) = Gegeven
                        End If

                        If Gegeven.ToUpper = "WNSWA*" Then
                            eerste = True : wnswaRegel = plaats
                        End If

                        If eerste = True And plaats = wnswaRegel + 21 Then
                            positie = ConvertToInt32(Gegeven)
                        End If
                    Loop
                End Using

                If positie > 0 Then
                    Gegeven = LvP6(positie, 15)
                    Dim istPlaats = Gegeven.IndexOf("=")
                    If istPlaats <> -1 Then
                        ' Prepends the three characters after the first "=" in column 15 of that
                        ' fund row to sortArray(I, 2).
                        sortArray(I, 2) = Gegeven.Substring(istPlaats + 1, 3) & " " & sortArray(I, 2)
                    End If
                End If

                Dim fondsregel As New objBrancheMasterInhoudingen With {.naam = WG(1)}
                printGegevens.listInhoudingen.Add(fondsregel)

                fase = 40

                For C = 0 To 29
                    Dim Inhoudingenregel As New objBrancheMasterInhoudingen With {.nummer = (C + 1).ToString, .naam = WG(C * 30 + 50)}
                    fase = 50
                    positie = ConvertToInt32(WG(C * 30 + 73))
                    ' A row number of 0 means no link and prints "-". Otherwise, column 15 is
                    ' appended after " : " only when it is longer than two characters and starts
                    ' with "SR".
                    If positie <> 0 Then

                        Inhoudingenregel.koppelingMet = LvP6(positie, 2)
                        If Not IsNothing(LvP6(positie, 15)) Then
                            If LvP6(positie, 15).Length > 2 Then
                                If LvP6(positie, 15).Substring(0, 2) = "SR" Then
                                    Inhoudingenregel.koppelingMet = Inhoudingenregel.koppelingMet & " : " & LvP6(positie, 15)
                                End If
                            End If
                        End If
                        Inhoudingenregel.fondsWerkGever = WG(C * 30 + 55)
                        Inhoudingenregel.fondsWerkNemer = WG(C * 30 + 56)
                        Inhoudingenregel.jaar = LvP6(positie, 3)
                    Else
                        Inhoudingenregel.koppelingMet = "-"
                    End If
                    printGegevens.listInhoudingen.Add(Inhoudingenregel)

                Next

            Next

            GetBrancheMasterGegevens = printGegevens

        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - GetBrancheMasterGegevens"
            ErPres()
            GetBrancheMasterGegevens = printGegevens
        End Try
    End Function
    ''' <summary>
    ''' Builds the yearly deduction overview. It calls LeesAlgpercFix, LeesFondsen and LeesWgDex in
    ''' that order and may narrow WGdex to one entry. Then, for each entry, it calls LeesWgStam and
    ''' lists every deduction block that links to a fund and is not marked inactive.
    ''' </summary>
    Public Function GetJaarBestandGegevens() As objJaarBestand

        Dim printJaarBestand As New objJaarBestand
        Dim positie%

        Try
            fase = 0
            Erbnaam = ""
            Dim inhoudingGolf%
            Fase = 11

            printJaarBestand.reportTitel = "Branchemaster fondsen"
            printJaarBestand.printDatum = "Geprint op " & Date.Today.ToLongDateString & " " & TimeOfDay.ToLongTimeString
            printJaarBestand.info = "SR = Sectorcode(3) en risicogroep(2)"

            fase = 15
            LeesAlgpercFix()
            fase = 17
            LeesFondsen()
            fase = 19
            LeesWgDex()
            fase = 21

            ' When multiUser holds the tested value and gebruiker.alleenToegangTot is exactly
            ' three characters with a value from 1 to 999, such as "007", the report is limited to
            ' the first WGdex entry starting with it. This overwrites WGdex(1) and WGDexlaatste in
            ' the shared list, so later readers of WGdex see one entry until it is read again; if
            ' no entry matches, the list is left unchanged.
            If instellingen.multiUser = "199959" Then
                If Val(gebruiker.alleenToegangTot) > 0 And Val(gebruiker.alleenToegangTot) < 1000 Then
                    If Len(gebruiker.alleenToegangTot) = 3 Then
                        Oude = ""
                        For x = 1 To WGDexlaatste
                            If WGdex(x).Substring(0, 3) = gebruiker.alleenToegangTot Then
                                Oude = WGdex(x)
                                Exit For
                            End If
                        Next
                        If Oude <> "" Then
                            WGdex(1) = Oude : WGDexlaatste = 1
                        End If
                    End If
                End If
            End If

            Fase = 31

            For x = 1 To WGDexlaatste
                inhoudingGolf += 1
                ' WgNr is set from the first three characters of the entry before LeesWgStam is
                ' called, and the WG values read afterwards are treated as this entry's data.
                WgNr = WGdex(x).Substring(0, 3)
                LeesWgStam()

                Dim printWerkGever As New objJaarBestandInhouding With {.naam = WG(1)}
                printJaarBestand.listInhoudingen.Add(printWerkGever)

                For C = 0 To 29
                    positie = ConvertToInt32(WG(C * 30 + 73))
                    If positie <> 0 Then
                        If lvp6(positie, 4) <> "WNSWAOBASIS*" Then
                            Dim printBraaiInhouding As New objJaarBestandInhouding With {.actief = WG(C * 30 + 51)}
                            If printBraaiInhouding.actief <> "N" Then
                                printBraaiInhouding.nummer = (C + 1).ToString
                                printBraaiInhouding.naam = WG(C * 30 + 50)
                                printBraaiInhouding.gekoppeldAan = printBraaiInhouding.gekoppeldAan & "  " & LvP6(positie, 4).Trim
                                printBraaiInhouding.werkgeverWgDeel = WG(C * 30 + 55)
                                printBraaiInhouding.werkgeverWnDeel = WG(C * 30 + 56)
                                printBraaiInhouding.fondsWgDeel = LvP6(positie, 7)
                                printBraaiInhouding.fondsWnDeel = LvP6(positie, 8)
                                printBraaiInhouding.jaar = LvP6(positie, 3)

                                printJaarBestand.listInhoudingen.Add(printBraaiInhouding)
                            End If
                        End If
                    End If
                Next

            Next

            GetJaarBestandGegevens = printJaarBestand

        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - GetJaarBestandGegevens"
            ErPres()
            GetJaarBestandGegevens = printJaarBestand
        End Try
    End Function

    ''' <summary>
    ''' Builds the checklist for keuzeMenu "28" (loonaangiften) or for any other value
    ''' (pensioenaangiften, with a notice under the print date). It walks WGdex as it stands, which
    ''' is why Main sorts it first, and adds one objChecklistPeriode per entry after the matching
    ''' indexer has marked that entry's periods.
    ''' </summary>
    Private Function GetPensioenLoonGegevens() As objChecklistPensioenLoon
        Dim printGegevens As New objChecklistPensioenLoon

        Try
            fase = 0
            Erbnaam = ""

            If instellingen.keuzeMenu = "32" Then
                printGegevens.reportTitel = "Checklist pensioenaangiften. "
                printGegevens.printDatum = "Geprint op " & Date.Today.ToLongDateString & " " & TimeOfDay.ToLongTimeString & Environment.NewLine & Environment.NewLine &
            "Let op, met betrekking tot pensioenaangiften TKP Bakkers, Landbouw en Recreatie wordt er door LogiSal geen geschiedenis bijgehouden."
            Else
                printGegevens.reportTitel = "Checklist loonaangiften. "
                printGegevens.printDatum = "Geprint op " & Date.Today.ToLongDateString & " " & TimeOfDay.ToLongTimeString
            End If

            LeesFondsen()

            For x = 1 To WGDexlaatste
                WgNr = WGdex(x).Substring(0, 3)
                LeesWgStam()

                ' The sector is the part of WG(52) before the first "-", so "12-3" gives "12".
                ' Without a dash, or with the dash in first place, the trimmed value is used, and
                ' it is blanked when shorter than two characters.
                Dim passage = InStr(WG(52), "-")
                Dim sector$
                If passage > 1 Then
                    sector = WG(52).Substring(0, passage - 1)
                Else
                    sector = WG(52).Trim
                    If sector.Length < 2 Then sector = ""
                End If

                Dim sectorNaam = WG(14)

                Dim CheckPeriode As New objChecklistPeriode


                If WgNr = "070" Then
                    fase = 123
                End If
                CheckPeriode.werkGever = WGdex(x)
                If instellingen.keuzeMenu = "28" Then
                    IndexeerLoonAangifte(sectorNaam, CheckPeriode, printGegevens)
                Else
                    ' Only the pension variant appends the sector to the werkgever label.
                    CheckPeriode.werkGever &= " - " & sector
                    IndexeerPensioenAangifte(sectorNaam, CheckPeriode, printGegevens)
                End If

                printGegevens.listCheckListPeriode.Add(CheckPeriode)

            Next

            GetPensioenLoonGegevens = printGegevens

        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - GetPensioenLoonGegevens"
            ErPres()
            GetPensioenLoonGegevens = printGegevens
        End Try

    End Function
    ''' <summary>
    ''' Scans the folder pad &amp; WgNr for names longer than 18 characters that end in "XLH" and
    ''' lack "LA" at positions 16-17; names with "LA" there are handled by IndexeerLoonAangifte. For
    ''' each match, it stores the name and four fields (jaar, tijdvak, volgnummer, datum) cut from
    ''' fixed positions, which depend on the first marker string found in the order tested. It then
    ''' marks periods 1 to 13 with "Ja" and adds a header line and one detail line per file.
    ''' </summary>
    Private Sub IndexeerPensioenAangifte(sectorNaam As String, ByRef printPeriode As objChecklistPeriode, ByRef printGegevens As objChecklistPensioenLoon)
        Dim SortEen As New List(Of String)
        Dim bestandsnaamKort$
        Dim nummer% = 0, periode%, bestandsAantal%


        Dim paddNaam$

        ' Room for 10001 file rows: row k holds the name in column 0 and the four cut fields in
        ' columns 1 to 4, in directory order.
        Dim sortArray(10000, 5) As String
        Dim Sortarrayaantal% = 0
        Try
            fase = 0
            Erbnaam = ""
            fase = 10
            Dim bestanden = Directory.GetFiles(pad & WgNr)
            If WgNr = "203" Then
                Oude = ""
            End If
            Sortarrayaantal = 0
            For Each bestand As String In bestanden
                ' The extra 1 skips the path separator after the folder name.
                bestandsnaamKort = bestand.Substring((pad & WgNr).Length + 1)
                If bestandsnaamKort.Length > 18 Then
                    If bestandsnaamKort.Substring(bestandsnaamKort.Length - 3).ToUpper = "XLH" And bestandsnaamKort.Substring(16, 2).ToUpper <> "LA" Then
                        SortEen.Add(bestandsnaamKort)
                        nummer += 1
                        sortArray(Sortarrayaantal, 0) = bestandsnaamKort

                        Dim tkp = InStr(bestandsnaamKort, "TKP")
                        Dim cen = InStr(bestandsnaamKort, "CEN")
                        Dim pasyna As Integer = InStr(bestandsnaamKort, "PASYNA")
                        Dim agk = InStr(bestandsnaamKort, "SAGK")               'Ambt. GZA
                        Dim aghk = InStr(bestandsnaamKort, "AGHK")
                        Dim azlk = InStr(bestandsnaamKort, "AZLK")
                        Dim pfzwk = InStr(bestandsnaamKort, "PFZWK")
                        Dim pgbkn = InStr(bestandsnaamKort, "PGBK")
                        Dim capk = InStr(bestandsnaamKort, "CAPK")          'TP
                        Dim azlCheck = InStr(bestandsnaamKort, "AZL")          'TP
                        Dim pabeëindigd As Integer = 0

                        ' A name containing this marker and beginning with "PA" takes a separate
                        ' route: IndexeerPaAzl reads the file itself, and the AzlPnr it produces
                        ' becomes the tijdvak.
                        If azlCheck > 0 And bestandsnaamKort.Substring(0, 2) = "PA" Then
                            pabeëindigd = 1
                        End If


                        If tkp > 0 Then
                            sortArray(Sortarrayaantal, 1) = bestandsnaamKort.Substring(30, 2)
                            sortArray(Sortarrayaantal, 2) = bestandsnaamKort.Substring(33, 2)
                            sortArray(Sortarrayaantal, 3) = bestandsnaamKort.Substring(36, 4)
                            sortArray(Sortarrayaantal, 4) = bestandsnaamKort.Substring(41, 6)
                        ElseIf agk > 0 Then
                            sortArray(Sortarrayaantal, 1) = bestandsnaamKort.Substring(30, 2)
                            sortArray(Sortarrayaantal, 2) = bestandsnaamKort.Substring(33, 2)
                            sortArray(Sortarrayaantal, 3) = bestandsnaamKort.Substring(36, 4)
                            sortArray(Sortarrayaantal, 4) = bestandsnaamKort.Substring(41, 8)
                        ElseIf capk > 0 Then
                            sortArray(Sortarrayaantal, 1) = bestandsnaamKort.Substring(30, 2)
                            sortArray(Sortarrayaantal, 2) = bestandsnaamKort.Substring(33, 2)
                            sortArray(Sortarrayaantal, 3) = bestandsnaamKort.Substring(36, 4)
                            sortArray(Sortarrayaantal, 4) = bestandsnaamKort.Substring(41, 8)

                        ElseIf cen > 0 Then
                            sortArray(Sortarrayaantal, 1) = bestandsnaamKort.Substring(30, 2)
                            sortArray(Sortarrayaantal, 2) = bestandsnaamKort.Substring(33, 2)
                            sortArray(Sortarrayaantal, 3) = bestandsnaamKort.Substring(36, 2)
                            sortArray(Sortarrayaantal, 4) = bestandsnaamKort.Substring(41, 6)
                        ElseIf pasyna > 0 Then
                            sortArray(Sortarrayaantal, 1) = bestandsnaamKort.Substring(22, 2)
                            sortArray(Sortarrayaantal, 2) = bestandsnaamKort.Substring(24, 2)
                            sortArray(Sortarrayaantal, 3) = bestandsnaamKort.Substring(26, 2)
                            sortArray(Sortarrayaantal, 4) = bestandsnaamKort.Substring(28, 6)
                        ElseIf aghk > 0 Then
                            sortArray(Sortarrayaantal, 1) = bestandsnaamKort.Substring(30, 2)
                            sortArray(Sortarrayaantal, 2) = bestandsnaamKort.Substring(33, 2)
                            sortArray(Sortarrayaantal, 3) = bestandsnaamKort.Substring(36, 4)
                            sortArray(Sortarrayaantal, 4) = bestandsnaamKort.Substring(41, 8)
                            Fase = 111

                        ElseIf azlk > 0 Then
                            sortArray(Sortarrayaantal, 1) = bestandsnaamKort.Substring(30, 2)
                            sortArray(Sortarrayaantal, 2) = bestandsnaamKort.Substring(33, 2)
                            sortArray(Sortarrayaantal, 3) = bestandsnaamKort.Substring(36, 4)
                            sortArray(Sortarrayaantal, 4) = bestandsnaamKort.Substring(41, 8)
                            Fase = 111


                        ElseIf pabeëindigd > 0 Then

                            paddNaam = pad & WgNr & "\" & bestandsnaamKort
                            IndexeerPaAzl(paddNaam)
                            sortArray(Sortarrayaantal, 1) = ""
                            sortArray(Sortarrayaantal, 2) = AzlPnr
                            sortArray(Sortarrayaantal, 3) = ""
                            sortArray(Sortarrayaantal, 4) = bestandsnaamKort.Substring(22, 6)


                        ElseIf pfzwk > 0 Then
                            sortArray(Sortarrayaantal, 1) = bestandsnaamKort.Substring(31, 2)
                            sortArray(Sortarrayaantal, 2) = bestandsnaamKort.Substring(34, 2)
                            sortArray(Sortarrayaantal, 3) = bestandsnaamKort.Substring(37, 4)
                            sortArray(Sortarrayaantal, 4) = bestandsnaamKort.Substring(46, 8)
                        ElseIf pgbkn > 0 Then
                            sortArray(Sortarrayaantal, 1) = bestandsnaamKort.Substring(30, 2)
                            sortArray(Sortarrayaantal, 2) = bestandsnaamKort.Substring(33, 2)
                            sortArray(Sortarrayaantal, 3) = bestandsnaamKort.Substring(36, 4)
                            sortArray(Sortarrayaantal, 4) = bestandsnaamKort.Substring(41, 8)
                        ElseIf bestandsnaamKort.Substring(0, 5) = "sbc.M" Then
                            sortArray(Sortarrayaantal, 1) = bestandsnaamKort.Substring(35, 2)
                            sortArray(Sortarrayaantal, 2) = bestandsnaamKort.Substring(38, 2)
                            sortArray(Sortarrayaantal, 3) = "Geen"
                            sortArray(Sortarrayaantal, 4) = bestandsnaamKort.Substring(13, 8)


                        End If

                        ' Any Substring beyond the name's length throws; the catch then skips the
                        ' remaining files of this werkgever, while the caller still adds the
                        ' period row.
                        Sortarrayaantal += 1
                    End If
                End If
            Next
            bestandsAantal = SortEen.Count
            fase = 20
            SortEen.Sort()



            For I = 0 To Sortarrayaantal - 1
                Dim effenDatum = ConvertToInt32(SortEen(I).Substring(27, 2)) + 1
                periode = ConvertToInt32(sortArray(I, 2))
                ' Tijdvak values above 40 are reduced by 40, so "43" marks period 3; values
                ' outside 1 to 13 mark nothing.
                If periode > 40 Then periode = periode - 40
                If periode = 1 Then printPeriode.periode1 = "Ja"
                If periode = 2 Then printPeriode.periode2 = "Ja"
                If periode = 3 Then printPeriode.periode3 = "Ja"
                If periode = 4 Then printPeriode.periode4 = "Ja"
                If periode = 5 Then printPeriode.periode5 = "Ja"
                If periode = 6 Then printPeriode.periode6 = "Ja"
                If periode = 7 Then printPeriode.periode7 = "Ja"
                If periode = 8 Then printPeriode.periode8 = "Ja"
                If periode = 9 Then printPeriode.periode9 = "Ja"
                If periode = 10 Then printPeriode.periode10 = "Ja"
                If periode = 11 Then printPeriode.periode11 = "Ja"
                If periode = 12 Then printPeriode.periode12 = "Ja"
                If periode = 13 Then printPeriode.periode13 = "Ja"

                If I = 0 Then
                    ' Only the first file adds the header line, built from the werkgever label,
                    ' characters 4 to 15 of the first sorted name, and the sector name.
                    Dim CheckOverigOnderneming As New objCheckListOverig With {.omschrijving = printPeriode.werkGever & " " & SortEen(I).Substring(4, 12) & " Sector " & sectorNaam}
                    printGegevens.listCheckListOverig.Add(CheckOverigOnderneming)
                End If

                Dim CheckOverigjaarPeriode As New objCheckListOverig With {.omschrijving = "      Jaar=" & sortArray(I, 1) & ".  Tijdvak=" &
            sortArray(I, 2) & ".  Volgnummer=" & sortArray(I, 3) & ".  Datum=" & sortArray(I, 4) & "."}
                printGegevens.listCheckListOverig.Add(CheckOverigjaarPeriode)
            Next


        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - IndexeerPensioenAangifte"
            ErPres()


        End Try
    End Sub
    ''' <summary>
    ''' Reads the first 20 lines of a file into BER(1..20), with quotes and leading whitespace
    ''' removed, and derives AzlPnr from the &lt;DatAanvTv&gt; and &lt;DatEindTv&gt; elements. From
    ''' each inner text, characters 8-9 followed by characters 5-6 are joined, giving a
    ''' nine-character datum of the form "aabb-ccdd". AzlPnr takes characters 7-8 of datum. A value
    ''' of "12" becomes "12" when the start pair "aa" is "01", and "13" otherwise.
    ''' </summary>
    Private Sub IndexeerPaAzl(ffBnaam$)
        ' van uit Basis
        Dim regelNr%
        Dim Plaats%, datum$
        Try

            regelNr = 0
            Erbnaam = ffBnaam
            Using MyFile As New StreamReader(ffBnaam)
                Do While Not MyFile.EndOfStream
                    regelNr += 1
                    BER(regelNr) = TabsWeg(AanhalingstekensWeg(MyFile.ReadLine))
                    If regelNr = 20 Then Exit Do
                Loop
            End Using
            ' ZoekInX also sets P1 and P2 for the found line, and the Mid call below relies on
            ' them, so each Mid must follow its own ZoekInX call.
            Plaats = ZoekInX("<DatAanvTv>", 0, 20) : Datum = ""
            If Plaats > 0 Then
                datum = Mid(BER(Plaats), P1, (P2 - P1)).Substring(8, 2) & Mid(BER(Plaats), P1, (P2 - P1)).Substring(5, 2)
            Else
                oude = ""
            End If
            Plaats = ZoekInX("<DatEindTv>", 0, 20)
            If Plaats > 0 Then
                datum = datum & "-" & Mid(BER(Plaats), P1, (P2 - P1)).Substring(8, 2) & Mid(BER(Plaats), P1, (P2 - P1)).Substring(5, 2)
            Else
                oude = ""
            End If


            ' If either element is missing, datum is too short, Substring throws, and AzlPnr keeps
            ' the value from the previous call.
            AzlPnr = datum.Substring(7, 2)
            If datum.Substring(7, 2) = "12" Then
                If datum.Substring(0, 2) = "01" Then
                    AzlPnr = "12"
                Else
                    AzlPnr = "13"
                End If
            End If

        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - IndexeerPaAzl"
            ErPres()
        End Try


    End Sub
    ''' <summary>
    ''' Returns the first index from Vanaf to Tot whose BER entry contains Veld, and sets P1 and P2
    ''' for that line. A result of 0 means not found, so a hit at index 0 is reported as a miss and
    ''' leaves P1 and P2 unchanged. Example: "&lt;DatEindTv&gt;X&lt;/DatEindTv&gt;" gives P1 = 12
    ''' and P2 = 13, so Mid(line, 12, 1) is "X".
    ''' </summary>
    Public Function ZoekInX(ByVal Veld As String, ByVal Vanaf As Integer, ByVal Tot As Integer) As Integer
        Dim Index%, Trefwaarde%

        Try
            Trefwaarde = 0 : ZoekInX = 0
            For Index = Vanaf To Tot
                If InStr(BER(Index), Veld) > 0 Then
                    Trefwaarde = Index
                    Exit For
                End If
            Next
            If Trefwaarde <> 0 Then
                P1 = InStr(BER(Trefwaarde), ">") + 1
                P2 = InStr(P1, BER(Trefwaarde), "<")
            End If
            ZoekInX = Trefwaarde
        Catch ex As Exception
            ZoekInX = 0
        End Try
    End Function
    ''' <summary>
    ''' Removes leading tabs and spaces one character at a time; trailing whitespace is kept, and an
    ''' empty string is returned unchanged.
    ''' </summary>
    Public Function TabsWeg(ByVal xmlInvoer As String) As String '( XML-versies komen met veel tabs !)

        Try
            Dim tekst = xmlInvoer
            Do While Left(tekst, 1) = vbTab Or Left(tekst, 1) = " "
                tekst = Right(tekst, tekst.Length - 1)
            Loop
            TabsWeg = tekst

        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - Function TabsWeg"
            ErPres()
            TabsWeg = xmlInvoer
        End Try
    End Function
    ''' <summary>
    ''' Copies every character except the double quote (code 34); on any error, such as a Nothing
    ''' input, the input is returned as it was.
    ''' </summary>
    Public Function AanhalingstekensWeg(ByVal Ruw As String) As String

        Try
            fase = 0
            Erbnaam = ""

            Dim Sch As String = ""

            fase = 41
            For Tel = 0 To Ruw.Length - 1
                If Not Asc(Ruw.Chars(Tel)) = 34 Then Sch = Sch & Ruw.Chars(Tel)
            Next
            AanhalingstekensWeg = Sch

        Catch ex As Exception
            AanhalingstekensWeg = Ruw
        End Try

    End Function

    ''' <summary>
    ''' Counterpart of IndexeerPensioenAangifte for names with "LA" at positions 16-17. The sorted
    ''' names are read at fixed positions: jaar 18-19, tijdvak 20-21, volgnummer 22-25 and datum
    ''' 26-31. A name shorter than 32 characters therefore throws at the detail line and ends the
    ''' scan for this werkgever.
    ''' </summary>
    Private Sub IndexeerLoonAangifte(sectorNaam As String, ByRef printPeriode As objChecklistPeriode, ByRef printGegevens As objChecklistPensioenLoon)
        Dim SortEen As New List(Of String)
        Dim bestandsnaamKort$
        Dim nummer% = 0, periode%, bestandsAantal%
        Dim letop As String = ""

        Try
            fase = 0
            Erbnaam = ""
            fase = 10
            For Each bestand As String In Directory.GetFiles(pad & WgNr)

                bestandsnaamKort = bestand.Substring((pad & WgNr).Length + 1)
                If bestandsnaamKort.Length > 18 Then
                    If bestandsnaamKort.Substring(bestandsnaamKort.Length - 3).ToUpper = "XLH" And bestandsnaamKort.Substring(16, 2).ToUpper = "LA" Then
                        SortEen.Add(bestandsnaamKort)
                        nummer += 1

                    End If
                End If
            Next
            bestandsAantal = SortEen.Count
            fase = 20
            SortEen.Sort()

            For I = 0 To bestandsAantal - 1
                fase = I

                ' letop is not reset per file, so a tijdvak that stays at 14 or more without
                ' reaching 59 keeps the previous file's letop, and a name of 22 characters or
                ' fewer keeps both letop and periode from the previous file.
                If SortEen(I).Length > 22 Then
                    ' A tijdvak of 59 or more goes to period 14 with "Cor" plus its second digit,
                    ' so "61" gives "Cor1"; lower values above 40 lose 40, and any result below 14
                    ' is marked "Ja".
                    If ConvertToInt32(SortEen(I).Substring(20, 2)) + 1 < 60 Then
                        periode = ConvertToInt32(SortEen(I).Substring(20, 2))
                        If periode > 40 Then periode = periode - 40
                        If periode < 14 Then letop = "Ja"
                    Else
                        periode = 14
                        letop = "Cor" & SortEen(I).Substring(21, 1)
                    End If
                End If

                ' Periods 1 to 13 fill their own column; every other value, including 0 and 14,
                ' goes to periode14.
                If letop = "90" Then
                    printPeriode.periode1 = letop
                ElseIf periode = 1 Then
                    printPeriode.periode1 = letop
                ElseIf periode = 2 Then
                    printPeriode.periode2 = letop
                ElseIf periode = 3 Then
                    printPeriode.periode3 = letop
                ElseIf periode = 4 Then
                    printPeriode.periode4 = letop
                ElseIf periode = 5 Then
                    printPeriode.periode5 = letop
                ElseIf periode = 6 Then
                    printPeriode.periode6 = letop
                ElseIf periode = 7 Then
                    printPeriode.periode7 = letop
                ElseIf periode = 8 Then
                    printPeriode.periode8 = letop
                ElseIf periode = 9 Then
                    printPeriode.periode9 = letop

                ElseIf periode = 10 Then
                    printPeriode.periode10 = letop
                ElseIf periode = 11 Then
                    printPeriode.periode11 = letop
                ElseIf periode = 12 Then
                    printPeriode.periode12 = letop
                ElseIf periode = 13 Then
                    printPeriode.periode13 = letop
                Else
                    printPeriode.periode14 = letop
                End If

                If I = 0 Then
                    Dim CheckOverigOnderneming As New objCheckListOverig With {.omschrijving = printPeriode.werkGever & " " & SortEen(I).Substring(4, 12) & " Sector " & sectorNaam}
                    printGegevens.listCheckListOverig.Add(CheckOverigOnderneming)
                End If

                Dim CheckOverigjaarPeriode As New objCheckListOverig With {.omschrijving = "      Jaar=" & SortEen(I).Substring(18, 2) & " Tijdvak=" &
            SortEen(I).Substring(20, 2) & " Volgnummer=" & SortEen(I).Substring(22, 4) & " Datum=" & SortEen(I).Substring(26, 6)}
                printGegevens.listCheckListOverig.Add(CheckOverigjaarPeriode)

            Next

        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - IndexeerLoonAangifte"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Toolstrip en sluiten"

    ''' <summary>
    ''' Sets Dutch tooltips on controls looked up by name in frm.Controls, which searches only the
    ''' form's direct child controls; which set is applied depends on frm.Name.
    ''' </summary>
    Public Sub SetToolTips(ByVal frm As Form)
        Dim tt As New ToolTip()

        Try
            fase = 0
            Erbnaam = ""

            Select Case frm.Name
                Case "frm_BrancheMasterFondsen", "frm_CheckLoonAangiftes", "frm_FondsenLijst", "frm_CheckList", "frm_CheckBoekingen", "frm_JaarBestandPrint", "frm_SectorCodesLijst"
                    ' Comparing a string with Nothing in VB treats Nothing as an empty string, so
                    ' an empty printerNaam, like "0", falls back to the plain "Print" tooltip.
                    If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                        tt.SetToolTip(frm.Controls.Item("cmd_Print"), "Print naar " & instellingen.printerNaam)

                    Else
                        tt.SetToolTip(frm.Controls.Item("cmd_Print"), "Print")
                    End If
                    tt.SetToolTip(frm.Controls.Item("cmd_Setup"), "Printerkeuze en aantal")
                    tt.SetToolTip(frm.Controls.Item("cmd_PDF"), "Maak pdf-bestand")
                    tt.SetToolTip(frm.Controls.Item("cmd_Email"), "E-mail deze print als pdf-bijlage")
                    tt.SetToolTip(frm.Controls.Item("cmd_Terug"), "Terug")
                    tt.SetToolTip(frm.Controls.Item("cmd_Einde"), "Einde")
                Case "frm_Reorg"
                    tt.SetToolTip(frm.Controls.Item("cmd_Start"), "Start reorganiseren bestanden.")
                Case "frm_Sleutel2"
                    tt.SetToolTip(frm.Controls.Item("txt_LicentieHouder"), "Voer Demonstratie in als u de sleutel niet heeft.")
            End Select

        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - SetToolTips"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Calls ModuleUitLijst with "Instellingen" and, when multiUser holds the value tested in
    ''' Starter, copies the four preferences back to gebruiker. It then writes instellingen together
    ''' with gebruiker, so the copy must come before WriteFile.
    ''' </summary>
    Public Sub SluitInstellingen()
        Try
            fase = 0
            Erbnaam = ""

            ModuleUitLijst("Instellingen")

            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
            End If

            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - SluitInstellingen"
            ErPres()
        End Try
    End Sub

#End Region

End Module
