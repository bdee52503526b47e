' Builds the per-period payroll print data for one employee from the shared wage array SL, whose
' rows 1–19 hold fixed header cells and whose rows 20 to SlLaatste hold wage lines (code in column
' 1, amount in column 3). Alongside SL it reads the LK wage-code lookup, the Emp and ResStam
' arrays, and reports errors through Fase, ErBnaam, ErModule and ErPres. The two Get-gegevens
' methods each append one filled object to the employee's lists. The string helpers build report
' labels. GetTotalenAlleLooncodes reloads LK, hands the collected print object to
' frm_03PrintLoonStaat and hides this form, so it has to run after everything has been added.
Imports SelnoDor.GeneralFunctions
Imports LogiSalClasses

Partial Public Class frm_03KeuzePeriode
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Totals employee deduction amounts into the thirty slots inhouding1Wn to inhouding30Wn, first
    ''' from codes 201–230 and 301–330, then from 100-range codes whose LK entry redirects them to a
    ''' slot. One objInhoudingenWn is appended per call. It reads LK without loading it, so LK must
    ''' already hold this employer's codes.
    ''' </summary>
    Private Sub GetGegevensInhoudingenWerkNemer(ByRef loonStaatWerkNemer As objWerkNemer)

        Dim inhoudingenWerkNemer As New objInhoudingenWn
        ' This starting value is never read, because each pass overwrites it before the Select.
        Dim loonCodeUitSloon As Integer = 1

        Try

            ' Resets the shared error-tracking state so that ErPres reports this method's progress
            ' and not a previous one's.
            Fase = 0 : ErBnaam = ""

            ' Integer.Parse strips leading zeros, so "03" becomes "3". A non-numeric cell throws,
            ' jumps to the Catch, and then nothing is appended for this employee.
            inhoudingenWerkNemer.periode = Integer.Parse(SL(1, 2)).ToString

            ' Base of the code block being scanned: 200 on the first pass, 300 on the second.
            Dim loonArray As Integer = 200
            Dim beginWaarde As Double

            Dim lkCode As Integer

            ' loop door sloonarray
            Do
                ' Wage lines start at row 20. Rows 1–19 are header cells and are never treated as
                ' codes.
                For i As Integer = 20 To SlLaatste
                    If ConvertToInt32(SL(i, 1)) >= loonArray And
                       ConvertToInt32(SL(i, 1)) < loonArray + 100 Then

                        ' The offset from the base picks the slot. For example, code 305 on the
                        ' 300 pass gives 5 and goes to inhouding5Wn. Offsets 0 and 31–99 (codes
                        ' such as 200 or 250) match no Case and are dropped.
                        loonCodeUitSloon = ConvertToInt32(SL(i, 1)) - loonArray
                        ' Column 3 holds the line amount. It is added, not assigned, so repeated
                        ' lines with the same code accumulate.
                        beginWaarde = ConvertToDouble(SL(i, 3))
                        ' verwerken in correcte inhouding
                        Select Case loonCodeUitSloon
                            Case 1
                                inhoudingenWerkNemer.inhouding1Wn = inhoudingenWerkNemer.inhouding1Wn + beginWaarde
                            Case 2
                                inhoudingenWerkNemer.inhouding2Wn = inhoudingenWerkNemer.inhouding2Wn + beginWaarde
                            Case 3
                                inhoudingenWerkNemer.inhouding3Wn = inhoudingenWerkNemer.inhouding3Wn + beginWaarde
                            Case 4
                                inhoudingenWerkNemer.inhouding4Wn = inhoudingenWerkNemer.inhouding4Wn + beginWaarde
                            Case 5
                                inhoudingenWerkNemer.inhouding5Wn = inhoudingenWerkNemer.inhouding5Wn + beginWaarde
                            Case 6
                                inhoudingenWerkNemer.inhouding6Wn = inhoudingenWerkNemer.inhouding6Wn + beginWaarde
                            Case 7
                                inhoudingenWerkNemer.inhouding7Wn = inhoudingenWerkNemer.inhouding7Wn + beginWaarde
                            Case 8
                                inhoudingenWerkNemer.inhouding8Wn = inhoudingenWerkNemer.inhouding8Wn + beginWaarde
                            Case 9
                                inhoudingenWerkNemer.inhouding9Wn = inhoudingenWerkNemer.inhouding9Wn + beginWaarde
                            Case 10
                                inhoudingenWerkNemer.inhouding10Wn = inhoudingenWerkNemer.inhouding10Wn + beginWaarde
                            Case 11
                                inhoudingenWerkNemer.inhouding11Wn = inhoudingenWerkNemer.inhouding11Wn + beginWaarde
                            Case 12
                                inhoudingenWerkNemer.inhouding12Wn = inhoudingenWerkNemer.inhouding12Wn + beginWaarde
                            Case 13
                                inhoudingenWerkNemer.inhouding13Wn = inhoudingenWerkNemer.inhouding13Wn + beginWaarde
                            Case 14
                                inhoudingenWerkNemer.inhouding14Wn = inhoudingenWerkNemer.inhouding14Wn + beginWaarde
                            Case 15
                                inhoudingenWerkNemer.inhouding15Wn = inhoudingenWerkNemer.inhouding15Wn + beginWaarde
                            Case 16
                                inhoudingenWerkNemer.inhouding16Wn = inhoudingenWerkNemer.inhouding16Wn + beginWaarde
                            Case 17
                                inhoudingenWerkNemer.inhouding17Wn = inhoudingenWerkNemer.inhouding17Wn + beginWaarde
                            Case 18
                                inhoudingenWerkNemer.inhouding18Wn = inhoudingenWerkNemer.inhouding18Wn + beginWaarde
                            Case 19
                                inhoudingenWerkNemer.inhouding19Wn = inhoudingenWerkNemer.inhouding19Wn + beginWaarde
                            Case 20
                                inhoudingenWerkNemer.inhouding20Wn = inhoudingenWerkNemer.inhouding20Wn + beginWaarde
                            Case 21
                                inhoudingenWerkNemer.inhouding21Wn = inhoudingenWerkNemer.inhouding21Wn + beginWaarde
                            Case 22
                                inhoudingenWerkNemer.inhouding22Wn = inhoudingenWerkNemer.inhouding22Wn + beginWaarde
                            Case 23
                                inhoudingenWerkNemer.inhouding23Wn = inhoudingenWerkNemer.inhouding23Wn + beginWaarde
                            Case 24
                                inhoudingenWerkNemer.inhouding24Wn = inhoudingenWerkNemer.inhouding24Wn + beginWaarde
                            Case 25
                                inhoudingenWerkNemer.inhouding25Wn = inhoudingenWerkNemer.inhouding25Wn + beginWaarde
                            Case 26
                                inhoudingenWerkNemer.inhouding26Wn = inhoudingenWerkNemer.inhouding26Wn + beginWaarde
                            Case 27
                                inhoudingenWerkNemer.inhouding27Wn = inhoudingenWerkNemer.inhouding27Wn + beginWaarde
                            Case 28
                                inhoudingenWerkNemer.inhouding28Wn = inhoudingenWerkNemer.inhouding28Wn + beginWaarde
                            Case 29
                                inhoudingenWerkNemer.inhouding29Wn = inhoudingenWerkNemer.inhouding29Wn + beginWaarde
                            Case 30
                                inhoudingenWerkNemer.inhouding30Wn = inhoudingenWerkNemer.inhouding30Wn + beginWaarde
                        End Select

                    End If

                Next

                ' After the 300 pass the base becomes 400 and the loop ends, so there are exactly
                ' two passes. Both ranges feed the same slots: 203 with 10 and 303 with 5 give
                ' inhouding3Wn = 15.
                loonArray = loonArray + 100

            Loop While loonArray <= 300

            'doorzoeken lookup
            For i As Integer = 20 To SlLaatste
                ' Codes 100–199 index LK by code minus 100, so code 115 reads LK entry 15.
                If ConvertToInt32(SL(i, 1)) >= 100 And
                    ConvertToInt32(SL(i, 1)) < 200 Then

                    ' Column 7 of the LK entry redirects the wage code to a deduction slot when
                    ' its value is above 900.
                    lkCode = ConvertToInt32(LK(7, ConvertToInt32(SL(i, 1)) - 100))
                    ' The slot is the value minus 900: 912 goes to inhouding12Wn. Values from 931
                    ' upward give offsets with no Case and add nothing.
                    If lkCode > 900 Then
                        ' kijk of loonsoort inhouding verdisconteerd is
                        If Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 24, 1) = "N" Then
                            loonCodeUitSloon = lkCode - 900
                            beginWaarde = ConvertToDouble(SL(i, 3))
                            ' verwerken in correcte inhouding
                            Select Case loonCodeUitSloon
                                Case 1
                                    inhoudingenWerkNemer.inhouding1Wn = inhoudingenWerkNemer.inhouding1Wn + beginWaarde
                                Case 2
                                    inhoudingenWerkNemer.inhouding2Wn = inhoudingenWerkNemer.inhouding2Wn + beginWaarde
                                Case 3
                                    inhoudingenWerkNemer.inhouding3Wn = inhoudingenWerkNemer.inhouding3Wn + beginWaarde
                                Case 4
                                    inhoudingenWerkNemer.inhouding4Wn = inhoudingenWerkNemer.inhouding4Wn + beginWaarde
                                Case 5
                                    inhoudingenWerkNemer.inhouding5Wn = inhoudingenWerkNemer.inhouding5Wn + beginWaarde
                                Case 6
                                    inhoudingenWerkNemer.inhouding6Wn = inhoudingenWerkNemer.inhouding6Wn + beginWaarde
                                Case 7
                                    inhoudingenWerkNemer.inhouding7Wn = inhoudingenWerkNemer.inhouding7Wn + beginWaarde
                                Case 8
                                    inhoudingenWerkNemer.inhouding8Wn = inhoudingenWerkNemer.inhouding8Wn + beginWaarde
                                Case 9
                                    inhoudingenWerkNemer.inhouding9Wn = inhoudingenWerkNemer.inhouding9Wn + beginWaarde
                                Case 10
                                    inhoudingenWerkNemer.inhouding10Wn = inhoudingenWerkNemer.inhouding10Wn + beginWaarde
                                Case 11
                                    inhoudingenWerkNemer.inhouding11Wn = inhoudingenWerkNemer.inhouding11Wn + beginWaarde
                                Case 12
                                    inhoudingenWerkNemer.inhouding12Wn = inhoudingenWerkNemer.inhouding12Wn + beginWaarde
                                Case 13
                                    inhoudingenWerkNemer.inhouding13Wn = inhoudingenWerkNemer.inhouding13Wn + beginWaarde
                                Case 14
                                    inhoudingenWerkNemer.inhouding14Wn = inhoudingenWerkNemer.inhouding14Wn + beginWaarde
                                Case 15
                                    inhoudingenWerkNemer.inhouding15Wn = inhoudingenWerkNemer.inhouding15Wn + beginWaarde
                                Case 16
                                    inhoudingenWerkNemer.inhouding16Wn = inhoudingenWerkNemer.inhouding16Wn + beginWaarde
                                Case 17
                                    inhoudingenWerkNemer.inhouding17Wn = inhoudingenWerkNemer.inhouding17Wn + beginWaarde
                                Case 18
                                    inhoudingenWerkNemer.inhouding18Wn = inhoudingenWerkNemer.inhouding18Wn + beginWaarde
                                Case 19
                                    inhoudingenWerkNemer.inhouding19Wn = inhoudingenWerkNemer.inhouding19Wn + beginWaarde
                                Case 20
                                    inhoudingenWerkNemer.inhouding20Wn = inhoudingenWerkNemer.inhouding20Wn + beginWaarde
                                Case 21
                                    inhoudingenWerkNemer.inhouding21Wn = inhoudingenWerkNemer.inhouding21Wn + beginWaarde
                                Case 22
                                    inhoudingenWerkNemer.inhouding22Wn = inhoudingenWerkNemer.inhouding22Wn + beginWaarde
                                Case 23
                                    inhoudingenWerkNemer.inhouding23Wn = inhoudingenWerkNemer.inhouding23Wn + beginWaarde
                                Case 24
                                    inhoudingenWerkNemer.inhouding24Wn = inhoudingenWerkNemer.inhouding24Wn + beginWaarde
                                Case 25
                                    inhoudingenWerkNemer.inhouding25Wn = inhoudingenWerkNemer.inhouding25Wn + beginWaarde
                                Case 26
                                    inhoudingenWerkNemer.inhouding26Wn = inhoudingenWerkNemer.inhouding26Wn + beginWaarde
                                Case 27
                                    inhoudingenWerkNemer.inhouding27Wn = inhoudingenWerkNemer.inhouding27Wn + beginWaarde
                                Case 28
                                    inhoudingenWerkNemer.inhouding28Wn = inhoudingenWerkNemer.inhouding28Wn + beginWaarde
                                Case 29
                                    inhoudingenWerkNemer.inhouding29Wn = inhoudingenWerkNemer.inhouding29Wn + beginWaarde
                                Case 30
                                    inhoudingenWerkNemer.inhouding30Wn = inhoudingenWerkNemer.inhouding30Wn + beginWaarde
                            End Select

                        End If
                    End If
                End If
            Next

            ' Reached only if every step above succeeded. After an exception the partial totals
            ' are discarded.
            loonStaatWerkNemer.listInhoudingenWn.Add(inhoudingenWerkNemer)

        Catch exc As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetGegevensInhoudingenWerkNemer"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Fills one objWettelijkeLoonStaat from fixed SL header cells and then from the wage lines.
    ''' Each line is routed by code range to a range-specific helper, while codes 410 and 411 are
    ''' summed here as wage tax. The paid total and, in one case, the taxable wage are derived only
    ''' after the loop, because they depend on amounts that the loop adds to the object.
    ''' </summary>
    Private Sub GetGegevensLoonStaatWettelijk(ByRef loonStaatWerkNemer As objWerkNemer)

        Dim loonStaatWettelijk As New objWettelijkeLoonStaat
        Dim loonCodeUitSloon As Integer

        Try

            Fase = 0 : ErBnaam = ""

            ' Same leading-zero-stripping parse as for the deductions. A non-numeric period aborts
            ' the whole statement.
            loonStaatWettelijk.periode = Integer.Parse(SL(1, 2)).ToString
            loonStaatWettelijk.datum = SL(1, 3)

            ' Copied from the fixed SL cells without conversion. Only the numeric cells go through
            ' ConvertToDouble.
            loonStaatWettelijk.numIV = SL(5, 2)
            loonStaatWettelijk.dagen = ConvertToDouble(SL(3, 3))

            ' Indien artiest aftrekposten bijvoegen
            ' Indien artiest nettoloon verhogen met aftrekposten voor betaald en lhloon
            loonStaatWettelijk.arbeidsKorting = ConvertToDouble(SL(5, 1))
            loonStaatWettelijk.llVerlofKorting = ConvertToDouble(SL(14, 5))
            loonStaatWettelijk.tijdelijkeLoonHeffingsKorting = ConvertToDouble(SL(18, 4))
            ' Substring(3, 1) takes the fourth character, counting from zero. If SL(17, 4) is
            ' shorter than four characters it throws, and the statement is not appended.
            loonStaatWettelijk.jongGehandicapteKorting = ConvertToJaNee(SL(17, 4).Substring(3, 1))
            loonStaatWettelijk.rechtTHK = ConvertToJaNee(SL(17, 4).Substring(3, 1))
            loonStaatWettelijk.tijdelijkeLoonHeffingsKorting = ConvertToDouble(SL(18, 4))

            loonStaatWettelijk.werkBonus = ConvertToDouble(SL(12, 4))
            loonStaatWettelijk.netto = ConvertToDouble(SL(3, 5))
            ' SL(19, 2) is a flag string read by position: character 3 switches on svwLoon,
            ' character 2 zvwLoon, character 0 lhLoon. With "0011", both svwLoon and zvwLoon get
            ' SL(8, 5) + SL(6, 5), and lhLoon is left unset.
            loonStaatWettelijk.svwLoon = If(SL(19, 2).Substring(3, 1) = "1", ConvertToDouble(SL(8, 5)) + ConvertToDouble(SL(6, 5)), 0)
            loonStaatWettelijk.zvwLoon = If(SL(19, 2).Substring(2, 1) = "1", ConvertToDouble(SL(8, 5)) + ConvertToDouble(SL(6, 5)), 0)

            ' aftrekposten toevoegen
            If Emp(72) = "1" Then
                ' Runs only when Emp(72) is "1". The aftrekPosten value set here feeds betaald and
                ' the lhLoon recalculation further down.
                loonStaatWettelijk.aftrekPosten = BerekenAftrekPostenArtiest()
            End If

            If SL(19, 2).Substring(0, 1) = "1" Then
                ' A positive SL(15, 5) selects the column 1 amounts instead of the column 5
                ' amounts. In that same case, lhLoon is replaced again after the loop.
                If ConvertToDouble(SL(15, 5)) > 0 Then
                    loonStaatWettelijk.lhLoon = ConvertToDouble(SL(8, 1)) + ConvertToDouble(SL(6, 1))
                Else
                    loonStaatWettelijk.lhLoon = ConvertToDouble(SL(8, 5)) + ConvertToDouble(SL(6, 5))
                End If
            End If

            ' lookup tabel doorlopen
            For i As Integer = 20 To SlLaatste
                ' Codes below 100, 400–409, 412–699 and 900 and above fall through every branch
                ' and are ignored.
                loonCodeUitSloon = ConvertToInt32(SL(i, 1))

                If loonCodeUitSloon >= 100 And loonCodeUitSloon < 200 Then
                    ' Each range helper receives the row index and the full code and writes into
                    ' the same statement object.
                    GetWettelijkeLoonstaat100to200(loonStaatWettelijk, i, loonCodeUitSloon)
                ElseIf loonCodeUitSloon >= 200 And loonCodeUitSloon < 300 Then
                    GetWettelijkeLoonstaat200to300(loonStaatWettelijk, i, loonCodeUitSloon)

                ElseIf loonCodeUitSloon >= 300 And loonCodeUitSloon < 400 Then
                    GetWettelijkeLoonstaat300to400(loonStaatWettelijk, i, loonCodeUitSloon)

                ElseIf loonCodeUitSloon >= 700 And loonCodeUitSloon < 800 Then
                    GetWettelijkeLoonstaat700to800(loonStaatWettelijk, i, loonCodeUitSloon)

                ElseIf loonCodeUitSloon >= 800 And loonCodeUitSloon < 900 Then
                    GetWettelijkeLoonstaat800to900(loonStaatWettelijk, i, loonCodeUitSloon)

                ElseIf loonCodeUitSloon = 410 Or loonCodeUitSloon = 411 Then
                    ' Both codes 410 and 411 add to loonHeffing, so betaald below includes both.
                    loonStaatWettelijk.loonHeffing = loonStaatWettelijk.loonHeffing + ConvertToDouble(SL(i, 3))
                End If
            Next i

            ' Computed after the loop so that it sees the accumulated loonHeffing and the values
            ' set by the range helpers. With loonInGeld 1000, aftrekPosten 50, loonHeffing 200 and
            ' bijdrageZvw 30, the result is 1230 when SL(15, 5) > 0 and 1280 otherwise.
            If ConvertToDouble(SL(15, 5)) > 0 Then
                loonStaatWettelijk.betaald = loonStaatWettelijk.loonInGeld + loonStaatWettelijk.loonHeffing +
                                            loonStaatWettelijk.bijdrageZvw
            Else
                loonStaatWettelijk.betaald = loonStaatWettelijk.loonInGeld + loonStaatWettelijk.aftrekPosten +
                                            loonStaatWettelijk.loonHeffing + loonStaatWettelijk.bijdrageZvw
            End If


            ' When SL(15, 5) is positive, this overrides whatever lhLoon was set to above. For
            ' example, loonInGeld 1000, loonAnders 100 and aftrekPosten 50 give 1050.
            If ConvertToDouble(SL(15, 5)) > 0 Then
                loonStaatWettelijk.lhLoon = loonStaatWettelijk.loonInGeld +
                                            loonStaatWettelijk.loonAnders -
                                            loonStaatWettelijk.aftrekPosten
            End If

            ' Appended only on success. The Catch leaves the list unchanged.
            loonStaatWerkNemer.listWettelijkeLoonStaat.Add(loonStaatWettelijk)

        Catch exc As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetGegevensLoonStaatWettelijk"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Builds the wage-tax table label from characters of SL(2, 1), then appends SL(19, 4). For
    ''' example, "1052003" gives "Groen/Ja BH 03. " followed by SL(19, 4). Any failure outside the
    ''' study-year step returns an empty string.
    ''' </summary>
    Private Function GetTabelLoonheffingKorting() As String

        Dim tabelNaam As String

        Try

            Fase = 0 : ErBnaam = ""

            ' Wit/Groen
            Fase = 10

            ' Position 3 set to "2" chooses Groen. Every other value, including blank, gives Wit.
            If SL(2, 1).Substring(3, 1) = "2" Then
                tabelNaam = "Groen"    'verkort standard LS groen
            Else
                tabelNaam = "Wit"       'verkort standard LS wit
            End If

            ' Wel/Niet ouder dan 65
            Fase = 20
            If SL(2, 1).Substring(0, 1) = "1" Then
                tabelNaam = tabelNaam & "/" & "Ja"
            Else
                tabelNaam = tabelNaam & "/" & "Nee"
            End If

            ' Keuze toelichting TABEL
            Fase = 30

            ' Needs SL(2, 1) to be at least five characters long. A shorter string throws here,
            ' and the whole label becomes "".
            Select Case SL(2, 1).Substring(2, 3)
                ' zjn door slchk nu nummers gebruiken
                Case "220"      'art
                    tabelNaam = tabelNaam & " art"
                Case "210"
                    tabelNaam = tabelNaam & " aan"
                Case "221"
                    tabelNaam = tabelNaam & " artb"
                Case "226"
                    tabelNaam = tabelNaam & " F"
                Case "228"
                    tabelNaam = tabelNaam & " E"
                Case "227"
                    tabelNaam = tabelNaam & " I"
                Case "940"
                    tabelNaam = tabelNaam & " Ano"
                ' For codes not listed, only the digit at position 2 counts. Digits 1, 0, 2, 4, 8
                ' and 9 add no suffix. A non-digit makes Convert.ToInt32 throw, and the label
                ' becomes "".
                Case Else
                    ' 2024: letter anders
                    Select Case Convert.ToInt32(SL(2, 1).Substring(2, 1))
                        Case 1
                            ' zonder letter
                        Case 5
                            tabelNaam = tabelNaam & " BH"
                        Case 3
                            tabelNaam = tabelNaam & " AG"
                        Case 7
                            tabelNaam = tabelNaam & " DJ"
                        Case 6
                            tabelNaam = tabelNaam & " C"
                    End Select
            End Select

            ' 2024: Code Studiejaren toevoegen
            Fase = 50
            ' The inner Try keeps a string shorter than seven characters from wiping out the label
            ' built so far. The study-year part is simply left off.
            Try
                ' Val turns "00" or a non-numeric pair into 0, so the suffix is added only for a
                ' non-zero number. It is appended as written, so "03" keeps its zero.
                If Val(SL(2, 1).Substring(5, 2)) <> 0 Then
                    tabelNaam = tabelNaam & " " & SL(2, 1).Substring(5, 2)
                End If
            Catch exc As Exception
                ' Clears the VB Err object so that the swallowed exception leaves no error state
                ' behind for later code.
                Err.Clear()
            End Try
            ' tzv. sal deduc ook percentage tonen
            Fase = 60
            ' Always appended, even when SL(19, 4) is empty, so the label always ends with ". ".
            tabelNaam = tabelNaam & "." & " " & SL(19, 4)

            Return tabelNaam

        Catch exc As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetTabelLoonheffingKorting"
            ErPres()
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Returns the last five characters of column 5 of the last wage line containing "SRCODE=",
    ''' followed by " /" and that line's column 4. If no line matches, it returns "".
    ''' </summary>
    Private Function GetSectorPercentage() As String

        Dim sectorString As String = ""

        Try

            Fase = 0 : ErBnaam = ""

            ' zoeken naar SRCODE= - L/O G8
            For i As Integer = 20 To SlLaatste
                ' The loop does not stop at the first match, so a later matching line replaces an
                ' earlier one.
                If SL(i, 5).IndexOf("SRCODE=") <> -1 Then
                    ' If column 5 holds fewer than five characters, Substring throws, and the
                    ' Catch returns "".
                    sectorString = SL(i, 5).Substring(SL(i, 5).Length - 5) & " /" & SL(i, 4)
                End If
            Next

            Return sectorString

        Catch exc As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetSectorPercentage"
            ErPres()

            Return ""

        End Try
    End Function

    ''' <summary>
    ''' Reloads LK for the current employer, collects every wage code with a description into the
    ''' print object, then opens the print form and hides this one. Any previously filled lists
    ''' travel with loonStaatPrint.
    ''' </summary>
    Private Sub GetTotalenAlleLooncodes(ByRef loonStaatPrint As objLoonStaatPrint)

        Try

            ' Fills LK before it is read. Because this overwrites the shared table, methods that
            ' read LK afterwards see this employer's codes.
            LeesLoonKode(WgNr)

            ' Entries 0 to 99 correspond to wage codes 100 to 199.
            For i As Integer = 0 To 99
                ' The length is converted implicitly to Boolean, so any non-blank description
                ' counts as true.
                If LK(2, i).Trim.Length Then
                    Dim alleLoonCodesTotalen As New objAlleLoonCodesTotalen
                    ' LK column 1 holds the offset: "15" becomes code 115. A non-numeric value
                    ' makes CDbl throw, and the print form is never shown.
                    alleLoonCodesTotalen.code = CDbl(LK(1, i)) + 100
                    alleLoonCodesTotalen.omschrijving = LK(2, i).Trim
                    loonStaatPrint.listAlleLoonCodesTotalen.Add(alleLoonCodesTotalen)
                End If
            Next

            Dim naarPrintFormulier As New frm_03PrintLoonStaat
            ' The print form receives the same object, so further changes to loonStaatPrint would
            ' show up there too.
            naarPrintFormulier.SetLoonStaatPrint = loonStaatPrint

            ' The progress bar is filled before the new form opens, and its Maximum is left
            ' untouched.
            ProgressBar1.Value = ProgressBar1.Maximum
            naarPrintFormulier.Show()

            Me.Cursor = System.Windows.Forms.Cursors.Default
            cmd_Printen.Text = "Printen"
            ' The form is hidden, not closed, so its state and SL data stay in memory while the
            ' print form is open.
            Me.Visible = False
            ProgressBar1.Visible = False


        Catch exc As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetTotalenAlleLooncodes"
            ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Fills the reservation column captions. The period caption is fixed, and captions 1–9 come
    ''' from column 2 of ResStam rows 1–9, which must already be loaded.
    ''' </summary>
    Private Sub GetReserveringHeaders(ByRef headers As objReserveringHeaders)

        Try

            Fase = 0 : ErBnaam = ""

            ' This text is fixed, unlike the other nine captions, which come from the loaded
            ' ResStam data.
            headers.periodeHeader = "Per"
            headers.reserveringHeader1 = ResStam(1, 2)
            headers.reserveringHeader2 = ResStam(2, 2)
            headers.reserveringHeader3 = ResStam(3, 2)
            headers.reserveringHeader4 = ResStam(4, 2)
            headers.reserveringHeader5 = ResStam(5, 2)
            headers.reserveringHeader6 = ResStam(6, 2)
            headers.reserveringHeader7 = ResStam(7, 2)
            headers.reserveringHeader8 = ResStam(8, 2)
            headers.reserveringHeader9 = ResStam(9, 2)


        Catch exc As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetReserveringHeaders"
            ErPres()

        End Try

    End Sub

End Class
