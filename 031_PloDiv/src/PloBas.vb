' Holds the program's shared state as public module fields, plus startup and number-validation
' routines that work on it. StartDezeModule copies user settings, loads licence data, sets the
' year and number format, clears the per-index LBakk/UVIakk flags and loads funds.
' VraagAowGerechtigd derives the three RechtAow flags from Emp(10), offsets in AP and the date in
' TV(VolgNr, 3). The check routines return nothing: they report through the shared Fout (0 means
' the number passed), so callers must read Fout right after each call. Every routine catches its
' own exceptions, sets ErModule and calls ErPres.
Imports System.String
Imports System.Convert
Imports SelnoDor.GeneralFunctions

Module PloBas
    Public Antw As DialogResult
    Public Aantal, Volgorde, Emps As Integer
    Public AfzNaam, AfzStraat, AfzHuisnr, AfzPc, AfzWpl, AfzEmail, FG, Dd, KantNaam, DoelPad, DoelPadNaam As String
    Public GuoInzNr As String
    Public EigenGuoInzNr As Boolean
    Public EigenLBnr, EigenUVInr, Gebouwd As Boolean
    Public EigenLB, EigenUVI As String
    Public SofSt, DSteller As Integer
    Public AoPeriodeNr, Oude2, Oude3 As String
    Public Helpadres As String = "http://www.selnodor.nl/html/helpdesk/PensioenAangifte.htm"
    Public Vierweken As Boolean
    Public RechtAowVorigJaar As Boolean
    Public RechtAowPerDatum As Boolean
    Public RechtAowEindMnd As Boolean
    ''' <summary>
    ''' VB array bounds are inclusive, so each of these holds indices 0 to 1000; StartDezeModule
    ''' resets only 1 to 1000 of LBakk and UVIakk.
    ''' </summary>
    Public WgOKDex(1000) As String
    Public WgSelectDex(1000) As String
    Public DS(2, 1000) As String
    Public LBakk(1000) As Boolean
    Public UVIakk(1000) As Boolean
    Public UVInr(1000) As String
    Public WgSelectDexLaatste, WgOKDexLaatste, WGveldLaatste, VolgNr As Integer
    Public StarterAlGedaan As Boolean
    Public Cum(400, 13), Tot(400, 13), Vt(8), LSPensTot As Double
    Public Datum(400) As String
    Public Inzender As Integer

    Public VanPag, NaarPag As Integer
    Public EMonderwerp, EMto, EMstatus, Rek, Elf As String
    Public EmailBestand, EmailGeleidePrint, EmailGemaakt As Boolean
    Public EmailBnaam(2) As String
    Public ZFW As Double
    Public InhZfw, Welke As Integer
    Public LkA, LkB, Lk2A, Lk2B, Lk3A, Lk3B, Lk4A, Lk4B As String
    Public Geg(400, 10) As String
    Public LevSrt As Integer
    Public TV(100, 3) As String
    Public Lvp6(1000, 24) As String
    Public LvpZien(1000, 1) As String
    Public Sofs(1000, 2) As String
    Public WgNaam As String
    Public MessKop As String
    Public MessBody As String
    Public NweVolgNr As String
    Public StipluPerNr As String
    Public ER(10000) As String
    Public PrGeg(10000, 3) As String
    Public Plek, ERlaatste As Integer
    Public Cnrs(2, 9999) As Boolean
    Public CN1, CN2, CN3, CN4 As String
    Public AanmaakDatum As String
    Public PensLoon, TotPensLoon As Double
    Public AantalRecords As Integer
    Public ControleGetal, TotaalPensLoon As String
    Public InhNr, InhNr2, InhNr3, InhNr4 As Integer
    Public InpBoxDefault As String
    Public InpBoxAntw As String
    Public TestAanl As Boolean

    Public Sub StartDezeModule()
        Try
            ' Only when multiUser equals this fixed code are the last-opened, ordering, main-menu
            ' and start-screen settings taken from gebruiker into instellingen; otherwise
            ' instellingen keeps its own values.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
            LeesLicentieGegevens()
            ' CInt throws if AP(33) is not numeric; the Catch then skips the flag reset and
            ' LeesFondsen2006 below.
            ditJaar = CInt(AP(33))
            ' Format mask with dot grouping and comma decimals, kept in FG for later formatting.
            FG = "#.###.##0,00"
            For T2 As Integer = 1 To 1000
                LBakk(T2) = False
                UVIakk(T2) = False
            Next
            LeesFondsen2006(False, "")
        Catch ex As Exception
            ErModule = "PloDiv(dn) - PloBas"
            ErPres()
        End Try
    End Sub
    Public Function SofiNrZonderPunten(ByVal RX As String) As String
        Try
            ' Removes every dot, so "123.45.678" becomes "12345678"; if RX is Nothing the call
            ' throws and the Catch returns RX unchanged.
            Return RX.Replace(".", "")
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - sofiNrZonderPunten"
            ErPres()
            Return RX
        End Try

    End Function

    Public Sub VraagAowGerechtigd()
        Try
            ' Fase is raised before each step so its last value shows which step was reached when
            ' an exception lands in the Catch.
            Fase = 0
            ErBnaam = ""
            Dim AowDatumAan As Date
            Dim AowVorigeMnd As Date
            Dim AantalDagen As Long
            Fase = 3
            RechtAowVorigJaar = False
            RechtAowEindMnd = False
            RechtAowPerDatum = False

            Fase = 5

            Fase = 7
            ' First threshold date: birth date Emp(10) plus AP(34) years and AP(35) months.
            AowDatumAan = DateAdd("yyyy", AP(34), CDatum(Emp(10), "00/00/0000"))
            AowDatumAan = DateAdd("m", AP(35), AowDatumAan)
            Fase = 11
            ' & binds looser than -, so the year is decremented first: AP(33) = 2024 gives
            ' "31/12/2023", the last day of the previous year.
            Oude = "31/12/" & ConvertToInt32(AP(33)) - 1
            AantalDagen = DateDiff("d", AowDatumAan, CDatum(Oude, "00/00/0000"))
            Fase = 15
            ' A non-negative day count means the threshold fell on or before that year end, which
            ' sets both flags.
            If AantalDagen >= 0 Then
                RechtAowPerDatum = True
                RechtAowVorigJaar = True
            Else
                RechtAowPerDatum = False
                RechtAowVorigJaar = False
            End If
            Fase = 24
            If RechtAowPerDatum = False Then
                Fase = 26
                ' Second threshold from AP(3) years and AP(4) months, compared with the date in
                ' TV(VolgNr, 3); VolgNr must already point at the right row.
                AowDatumAan = DateAdd("yyyy", AP(3), CDatum(Emp(10), "00/00/0000"))
                AowDatumAan = DateAdd("m", AP(4), AowDatumAan)
                Fase = 29
                If DateDiff("d", AowDatumAan, TV(VolgNr, 3)) >= 0 Then
                    RechtAowPerDatum = True
                End If
            End If
            Fase = 101
            ' A threshold reached by the date also counts as reached by the end of the month.
            If RechtAowPerDatum = True Then
                Fase = 103
                RechtAowEindMnd = True
            Else
                Fase = 105
                ' Moves one month on, takes the first of that month and steps back a day: TV date
                ' 15/03/2024 gives 15/04/2024, then "01/4/2024", then 31/03/2024.
                AowVorigeMnd = DateAdd("m", 1, TV(VolgNr, 3))
                Fase = 106
                Oude = "01" & "/" & Month(AowVorigeMnd) & "/" & Year(AowVorigeMnd)
                Fase = 107
                AowVorigeMnd = DateAdd("d", -1, CDatum(Oude, "00/00/0000"))      'laatste dag vorige maand
                Fase = 109
                AowDatumAan = DateAdd("yyyy", AP(3), CDatum(Emp(10), "00/00/0000"))
                AowDatumAan = DateAdd("m", AP(4), AowDatumAan)
                Fase = 111
                ' The end-of-month flag is set when the second threshold is on or before that
                ' computed day.
                If DateDiff("d", AowDatumAan, AowVorigeMnd) >= 0 Then
                    RechtAowEindMnd = True
                End If
            End If
            Fase = 199
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - VraagAowGerechtigdOud"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets Fout to 0 when the number passes and to 1 when it fails.
    ''' </summary>
    Public Sub SofiCheck(ByVal Sofi As String)
        Try
            Fout = 0
            ' A dot in position 5 marks the "1234.56.789" layout, which is rebuilt as "123456789".
            If Mid(Sofi, 5, 1) = "." Then
                Sofi = Left(Sofi, 4) & Mid(Sofi, 6, 2) & Right(Sofi, 3)
            End If
            Dim somsofi As Double = 0
            ' Empty or non-numeric input gives Val 0 and is rejected before the checksum.
            If Val(Sofi) = 0 Then
                Fout = 1
                Exit Sub
            End If
            ' Weights 9 down to 2 on the first eight digits; e.g. "123456782" sums to 156, 156 mod
            ' 11 = 2, matching the last digit, so Fout stays 0.
            For T3 As Integer = 1 To 8
                somsofi = somsofi + (Val(Mid(Sofi, T3, 1)) * (10 - T3))
            Next
            Dim SofiC As Double = Math.Round(somsofi - (Int(somsofi / 11) * 11), 2)
            ' A remainder of 10 can never match a single check digit, so it always fails.
            If SofiC > 9 Then
                Fout = 1
            End If
            If SofiC <> Val(Right(Sofi, 1)) Then
                Fout = 1
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - Soficheck"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Fout codes: 1 for an underscore in the first 16 characters, 2 for an unlisted
    ''' three-character prefix, and 3, 4, 6, 7, 8 or 9 for the group-specific tests.
    ''' </summary>
    Public Sub UVIcheck(ByVal UVInr As String)
        Try
            Dim RegNr As String = ""
            Dim UVInr1 As String
            Dim UviKnt As String
            Fout = 0
            For T3 As Integer = 1 To 16
                If Mid(UVInr, T3, 1) = "_" Then
                    Fout = 1
                    Exit Sub
                End If
            Next
            ' Inputs shorter than three characters make Substring throw; the Catch handles it.
            UVInr1 = UVInr.Substring(0, 3)
            UviKnt = Right(UVInr, 12)
            ' The prefix selects a group label, and the Select below applies only that label's
            ' test.
            If UVInr1 = "004" Or UVInr1 = "008" Or UVInr1 = "010" _
                    Or UVInr1 = "011" Or UVInr1 = "015" Or UVInr1 = "019" _
                    Or UVInr1 = "020" Or UVInr1 = "021" Or UVInr1 = "024" _
                    Or UVInr1 = "025" Or UVInr1 = "026" Or UVInr1 = "027" _
                    Or UVInr1 = "099" Then
                RegNr = "GAK"
            ElseIf UVInr1 = "018" Then
                RegNr = "SCHOONMAAK"
            ElseIf UVInr1 = "003" Or UVInr1 = "006" Or UVInr1 = "058" _
                    Or UVInr1 = "059" Or UVInr1 = "060" Then
                RegNr = "BOUW"
            ElseIf UVInr1 = "023" Then
                RegNr = "BV023"
            ElseIf UVInr1 = "001" Or UVInr1 = "016" Or UVInr1 = "014" Then
                RegNr = "COLLAND"
            ElseIf UVInr1 = "056" Or UVInr1 = "057" Then
                RegNr = "AO"
            ElseIf UVInr1 = "022" Then
                RegNr = "GeenControle"
            Else
                Fout = 2
                Exit Sub
            End If
            Select Case RegNr
                Case "GAK"
                    ' Both the last two digits and positions 9 and 10 of the 12-character tail
                    ' must be non-zero.
                    If Val(Right(UviKnt, 2)) = 0 Then Fout = 3
                    If Val(UviKnt.Substring(8, 2)) = 0 Then Fout = 3
                    If Fout <> 0 Then Exit Sub
                    ' Weights 8 down to 2 on the first seven digits, plus 2; e.g. "1234567" gives
                    ' 112 + 2 = 114, 114 mod 11 = 4, so the check digit must be 11 - 4 = 7.
                    UviKnt = UviKnt.Substring(0, 8)
                    Dim GS As Double = 0 'gewogen som
                    For T3 As Integer = 1 To 7
                        GS = GS + (Val(UviKnt.Substring(T3 - 1, 1)) * (9 - T3))
                    Next
                    GS = GS + 2
                    Dim Rst1 As Double = GS - (Int(GS / 11) * 11)
                    Dim Rst As Double
                    ' A remainder of 0 is treated as 11, giving check digit 0; a remainder of 1
                    ' gives 10, which is rejected.
                    If Rst1 = 0 Then
                        Rst = 11
                    Else
                        Rst = Rst1
                    End If
                    Rst = 11 - Rst
                    If Rst = 10 Then Fout = 4
                    If Val(Right(UviKnt, 1)) <> Rst Then Fout = 4
                    If Fout <> 0 Then Exit Sub
                Case "SCHOONMAAK"
                    If Val(UviKnt) = 0 Then
                        Fout = 6
                        Exit Sub
                    End If
                Case "BV023"
                    ' The tail must end in "00", and its first ten digits, weighted 10 down to 1,
                    ' must sum to a multiple of 11.
                    If Right(UviKnt, 2) <> "00" Then
                        Fout = 7
                        Exit Sub
                    End If
                    Dim GS As Double = 0 'gewogen som
                    For T4 As Integer = 1 To 10
                        GS += (Val(Mid(UviKnt, T4, 1)) * (11 - T4))
                    Next
                    ' Fout starts at 8 and is cleared only when the sum divides by 11.
                    Fout = 8
                    If GS / 11 = Int(GS / 11) Then Fout = 0
                    ' When the 11th digit is 0, the sum plus 10 dividing by 11 is also accepted.
                    If Val(Mid(UviKnt, 11, 1)) = 0 Then
                        GS += 10
                        If GS / 11 = Int(GS / 11) Then Fout = 0
                    End If
                    If Fout <> 8 Then Exit Sub
                Case "COLLAND"
                    ' Only tails ending in "0000" pass; any other ending sets Fout to 9.
                    If Right(UviKnt, 4) = "0000" Then
                    Else
                        Fout = 9
                        Exit Sub
                    End If
                ' These groups get no further test, so Fout stays 0.
                Case "BOUW"
                Case "AO"
                Case "GeenControle"
                Case Else
                    Fout = 11
            End Select
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - UviCheck"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Expects 18 characters laid out as four unchecked characters, eight digits, "-", two digits,
    ''' "-", two digits; e.g. "ABCD12345678-90-12" passes with Fout 0, and any failure leaves Fout
    ''' at 10.
    ''' </summary>
    Public Sub PVFcheck(ByVal PVFnr As String)
        Try
            Fase = 0
            ErBnaam = PVFnr
            Fase = 3
            Fout = 0
            If PVFnr.Length <> 18 Then
                Fout = 10
                Exit Sub
            End If

            Fase = 5
            ' The loop stops at Length - 1, so an underscore only in the final character is not
            ' caught here; the digit test below still rejects it.
            For T2 As Integer = 1 To PVFnr.Length - 1
                If Mid(PVFnr, T2, 1) = "_" Then
                    Fout = 10
                    Exit Sub
                End If
            Next

            If Fout = 0 Then
                Fase = 7
                Dim Selt As String = PVFnr.Substring(0, 3)
                ' Fout is preset to 10 and cleared only once every layout test succeeds.
                Fout = 10
                Oude = PVFnr
                Fase = 8
                ' Substring is zero-based, so these test the 13th and 16th characters, matching
                ' positions 13 and 16 in the 1-based Mid calls.
                If PVFnr.Substring(12, 1) = "-" Then
                    If PVFnr.Substring(15, 1) = "-" Then
                        Fase = 9
                        ' The shared Oude is reused as a J/N flag, so after the call it holds "J",
                        ' "N" or the input itself.
                        Oude = "J"
                        For T4 As Integer = 5 To 12
                            ' ASCII 48 to 57 are the digits 0 to 9.
                            If Asc(Mid(PVFnr, T4, 1)) < 48 Or Asc(Mid(PVFnr, T4, 1)) > 57 Then
                                Oude = "N"
                            End If
                        Next
                        Fase = 11
                        If Oude = "J" Then
                            If Asc(Mid(PVFnr, 14, 1)) < 48 Or Asc(Mid(PVFnr, 14, 1)) > 57 Then
                                Oude = "N"
                            End If
                            If Asc(Mid(PVFnr, 15, 1)) < 48 Or Asc(Mid(PVFnr, 15, 1)) > 57 Then
                                Oude = "N"
                            End If
                            If Asc(Mid(PVFnr, 17, 1)) < 48 Or Asc(Mid(PVFnr, 17, 1)) > 57 Then
                                Oude = "N"
                            End If
                            If Asc(Mid(PVFnr, 18, 1)) < 48 Or Asc(Mid(PVFnr, 18, 1)) > 57 Then
                                Oude = "N"
                            End If
                            If Oude = "J" Then Fout = 0
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - PVFCheck"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Strips dots and left-pads with zeros to at least 12 characters; e.g. "123.456.789" gives
    ''' "000123456789", while longer results are not cut.
    ''' </summary>
    Public Function LBnrZonderPunten(ByVal tx As String) As String
        Try
            Dim Uit As String = ""
            Dim K As Integer = 0
            For K = 1 To Len(tx)
                If Mid(tx, K, 1) <> "." Then
                    Uit = Uit & Mid(tx, K, 1)
                End If
            Next
            ' Len(Nothing) is 0, so a Nothing input comes back as twelve zeros.
            Do Until Len(Uit) >= 12
                Uit = "0" & Uit
            Loop
            Return Uit
        Catch ex As Exception
            ErModule = "PA(dn) - ModLA - LBnrZonderPunten"
            ErPres()
            Return tx
        End Try
    End Function
End Module
