' Runs a batch correction of employer premium rows in stored salary slips as soon as the form
' loads, and logs each step in the list box LA. For each employee in the index, WijzDoen reads the
' employee's slip file into lsf. It then loads the bookings into SL one by one, can filter them by
' period or date through GrensCheck, and hands matching rows to PremWijz, EmpdeelWijz or ResWijz
' depending on InhKeuze. Those routines rewrite premium and percentage cells in SL in place,
' BoekingNaarLsf copies the changed booking back over its place in lsf, and SchrijfSlipFile saves
' lsf once the bookings run out. The data moves through shared module variables such as SL, lsf,
' Fase, Oude, ProcOud and ProcNw rather than through parameters, so these calls must keep this
' order for each booking.
Imports System
Imports System.IO
Imports SelnoDor

Public Class Frm5Log

    ''' <summary>
    ''' Flag set by GrensCheck and read by WijzDoen: 1 keeps the current booking, 0 makes WijzDoen
    ''' jump past it without writing it back.
    ''' </summary>
    Dim JA As Integer
    ''' <summary>
    ''' Enter is turned into a TAB so it moves focus instead of acting on the control, and F1 or F2
    ''' opens the help page; SuppressKeyPress stops the original key from reaching the focused
    ''' control.
    ''' </summary>
    Private Sub Frm5Log_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Clears the error context so a later ErPres report does not name a step or file left
            ' over from earlier processing.
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.helpdesk.example/kennisbank/corrigeren-werkgeverspremies")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "PremieKorr(DN) - Frm0Start - Frm_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub Frm5Log_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The correction starts straight from Load with no further user input; the form only
            ' serves as a progress log.
            Call WijzDoen()
        Catch ex As Exception
            GeneralFunctions.ErModule = "PremieKorr(DN) - Frm5Log - Frm_Load"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Shows each top-level folder name on C:\ in a message box, then collects the names of files
    ''' matching *SL*.dat in Pad into a local array.
    ''' </summary>
    Private Sub UpdateAof()
        Dim X As System.IO.DirectoryInfo
        Dim Unt As System.IO.DirectoryInfo
        Dim AOFunt() As System.IO.DirectoryInfo
        X = New System.IO.DirectoryInfo("C:\")
        AOFunt = X.GetDirectories()

        For Each Unt In AOFunt
            MsgBox(Unt.Name)
        Next
        Dim files As String() = GeneralFunctions.GetFiles(Pad, "*SL*.dat")

    End Sub

    Private Toud As Integer
    Private Youd As Integer
    Private Fout As Integer

    Private Ynw As Integer
    Private EenX As Integer
    ''' <summary>
    ''' NwePremie and Rest are scratch values shared by ResWijz and PremWijz; each call overwrites
    ''' them before use.
    ''' </summary>
    Private NwePremie As Double
    Private Rest As Double
    Public Sub WijzDoen()
        Try

            ' Cancel is hidden so the run cannot be quit halfway and is shown again at the end;
            ' Refresh paints the form before the long loop blocks the UI.
            CmdCancel.Visible = False : Refresh()
            With LA
                .Items.Clear()
                ' Fase holds a step marker that ErPres reports when an exception is caught, so
                ' each phase sets its own number.
                Fase = 12
                .Items.Add("Bezig met werkgever " & WgNaam)
                If EmpDeelOok = True Then
                    .Items.Add("Empdelen ook")
                End If
                .SelectedIndex = .Items.Count - 1
            End With

            T = 0 : Y = 0
            GeneralFunctions.LeesEmpDex()

            ' Each EmpDex entry starts with the four-character employee number, which is used here
            ' for the log line, EmpNr and the file name.
            For E As Integer = 1 To EmpLaatste ' Loop voor alle werknemers
                Fase = 20
                ' Clears the whole 10000 by 15 SlOud grid for each employee so rows from a
                ' previous, longer slip file cannot remain.
                For S As Integer = 1 To 10000
                    For I As Integer = 1 To 15
                        SlOud(S, I) = ""
                    Next
                Next
                Fase = 30 : Y = 0 : T = 0

                EmpNr = Strings.Left(EmpDex(E), 4)
                ' ErBnaam names the slip file for error reports; with WgNr "12" and employee
                ' "0045" it is Pad & "12\12SL0045.DAT".
                ErBnaam = Pad & WgNr & "\" & WgNr & "SL" & Strings.Left(EmpDex(E), 4) & ".DAT"

                With LA
                    .Items.Add("Werknemer " & EmpNr)
                    .SelectedIndex = .Items.Count - 1
                End With

                ' LeesSlipFile fills lsf and lsfLaatste; lsf is the grid that BoekingNaarLsf later
                ' patches and SchrijfSlipFile saves.
                GeneralFunctions.LeesSlipFile(WgNr, EmpNr)

                ' Oude slipfile
                For T As Integer = 1 To GeneralFunctions.lsfLaatste
                    For Y As Integer = 1 To 15
                        SlOud(T, Y) = GeneralFunctions.lsf(T, Y)
                        SlNw(T, Y) = GeneralFunctions.lsf(T, Y)
                    Next
                Next
                Dim OudLaatste As Integer = GeneralFunctions.lsfLaatste
                Ynw = 0 : Youd = 0
                BoeknEind = False : Reeks = 0
                ' Each pass loads booking number Reeks into SL through LeesBoeking; a first cell
                ' of "LEEG" means there are no more bookings and ends the loop.
                Do While BoeknEind = False
                    Reeks = Reeks + 1
                    Fase = 5670
                    GeneralFunctions.LeesBoeking(Reeks)
                    EenX = OudLaatste

                    Fase = 5680
                    If SL(1, 1) = "LEEG" Then
                        BoeknEind = True : Getal = 9999
                        With LA
                            .Items.Add(SL(1, 1))
                            .SelectedIndex = .Items.Count - 1
                        End With

                    Else
                        JA = 1
                        ' A booking rejected by GrensCheck jumps to VolgBoeking, past
                        ' BoekingNaarLsf, so its rows in lsf stay exactly as read.
                        If PeriodeKeuze = True Then
                            Call GrensCheck()
                            If JA = 0 Then
                                GoTo VolgBoeking
                            End If
                        End If

                        Fase = 31
                        Oude = "SalSpec"
                        ' The log line uses SL(1,2) and SL(1,3), the same period and date cells
                        ' that GrensCheck tests.
                        For Y As Integer = 2 To 3
                            Oude = Oude & SL(1, Y) & " - "
                        Next
                        With LA
                            .Items.Add(Oude)
                            .SelectedIndex = .Items.Count - 1
                        End With

                        ' Premium rows start at row 20, and the test looks one row ahead: the loop
                        ' ends when the next row is EINDESLIP, so the row just before the marker
                        ' is not examined and PremWijz's look at row T+1 stays inside the slip.
                        Dim T As Integer = 20
                        Do While SL(T + 1, 1) <> "EINDESLIP"

                            ' InStr matches literally, so "WNSWA*" needs the asterisk right after
                            ' WNSWA and does not match a "WNSWAOBASIS*" row, which only InhKeuze 1
                            ' picks up.
                            If InhKeuze = 0 And InStr(SL(T, 5), "WNSWA*") > 0 Then
                                Call PremWijz(T)

                            ElseIf InhKeuze = 1 And InStr(SL(T, 5), "WNSWAOBASIS*") > 0 Then
                                Call PremWijz(T)

                            ElseIf InhKeuze = 2 And InStr(SL(T, 5), "WNSWHK*") > 0 Then
                                Call PremWijz(T)

                            ElseIf InhKeuze = 3 Then
                                ' Matches rows by code instead of by text: with ChInhNr 12, rows
                                ' 712 and 812 go to PremWijz, and if EmpDeelOok is set, rows 212
                                ' and 312 also go to EmpdeelWijz.
                                Fase = 39
                                If EmpDeelOok = True Then
                                    If Val(SL(T, 1)) - 200 = ChInhNr Or Val(SL(T, 1)) - 300 = ChInhNr Then
                                        Call EmpdeelWijz(T)

                                    End If
                                End If
                                If Val(SL(T, 1)) - 700 = ChInhNr Or
                                    Val(SL(T, 1)) - 800 = ChInhNr Then
                                    Call PremWijz(T)

                                End If

                            ElseIf InhKeuze = 4 Then ' Ww-premie
                                ' Only code 950 plus ChInhNr is handled, through ResWijz, which
                                ' also checks itself that the code lies between 950 and 959.
                                Fase = 41
                                If Val(SL(T, 1)) - 950 = ChInhNr Then
                                    Call ResWijz(T)

                                End If
                            End If
                            Fase = 51
                            ' De volgende code is bedoeld om het SR-Code te vervangen naar aanleiding van het
                            ' besluit van SZW om werknemers over te zetten van sector Pensioen naar ABP-privaat
                            If SRchange = True Then
                                ' The whole column 5 text is replaced by a fixed WNSWA string with
                                ' SRCODE 03501, not just the code part.
                                If InStr(SL(T, 5), "SRCODE") > 0 Then
                                    SL(T, 5) = "0000000000WNSWA*SRCODE=03501"
                                End If
                            End If
                            Fase = 53
                            ' In "PremieKorrSectorKeuzeBN" is een code opgezet om verzamel SRCODEs (14961)
                            ' om te zetten naar een uitsplitsing in PWW, warGW, PFZW per bedrijf. De oude code is lastig om weten wat
                            ' in de LogiSAL database staat als verzamel SRCODE.
                            If GaatOmSector = True Then
                                ' As above, but the new SRCODE comes from SectNieuw.
                                If InStr(SL(T, 5), "SRCODE") > 0 Then
                                    SL(T, 5) = "0000000000WNSWA*SRCODE=" & SectNieuw
                                End If

                            End If
                            T = T + 1
                        Loop
                        Fase = 65
                        ' Writes the changed SL back over the Reeks-th booking in lsf; this must
                        ' happen before the next LeesBoeking overwrites SL.
                        Call BoekingNaarLsf(Reeks)

                    End If

VolgBoeking:
                Loop
                Fase = 101
                ' The file is saved once per employee, after every booking of that employee has
                ' been patched into lsf.
                GeneralFunctions.SchrijfSlipFile(WgNr, EmpNr)
                With LA
                    .Items.Add("Slipfile opslaan " & WgNr & "/" & EmpNr)
                    .Items.Add("")
                    .SelectedIndex = .Items.Count - 1
                End With
            Next
            Fase = 133
            With LA
                .Items.Add("Klaar. Print een loonstaat (blok werkgeversdelen) voor controle.")
                .Items.Add("Vergeet niet (aanvullende) journaalposten te maken.")
                .Items.Add("De correcties worden door LogiSal automatisch meegenomen in de eerstvolgende loonaangifte.")
                .SelectedIndex = .Items.Count - 1
            End With
            Fase = 151
            ' The Cancel button comes back only after all employees are done, and its click quits
            ' the application.
            CmdCancel.Visible = True
            Me.Refresh()
            Oude = "Klaar. Print een loonstaat (blok werkgeversdelen) voor controle."
            Oude += vbCr
            Oude += "Vergeet niet (aanvullende) journaalposten te maken."
            Oude += vbCr
            Oude += "De correcties worden door LogiSal automatisch meegenomen in de eerstvolgende loonaangifte."

        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm5Log - Sub WijzDoen"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Finds the Bnr-th STARTSLIP row in lsf by counting from the top and overwrites lsf from that
    ''' row onward with SL rows 1 to SlLaatste, so SL row 1 lands on the STARTSLIP row. For example,
    ''' with Bnr 2 and the second STARTSLIP at lsf row 40, SL rows go to lsf rows 40 onward.
    ''' </summary>
    Public Sub BoekingNaarLsf(ByVal Bnr As Integer)
        Try
            Fase = 0 : ErBnaam = ""
            Dim Teller As Integer : Teller = 0
            Dim Boeking As Integer : Boeking = 0


            Do
                Fase = 31
                Teller = Teller + 1
                ' Scanning stops at lsfLaatste or at a "LEEG" row, so a booking number beyond the
                ' stored bookings changes nothing.
                If Teller > lsfLaatste Then
                    ' Einde lsf is bereikt
                    Exit Do
                End If

                If lsf(Teller, 1) = "LEEG" Then
                    Exit Do
                End If

                Fase = 32
                If lsf(Teller, 1) = "STARTSLIP" Then
                    Fase = 33
                    Boeking = Boeking + 1

                    If Boeking = Bnr Then
                        Fase = 34
                        ' Teller advances with each copied row, and after the copy the scan goes
                        ' on; later STARTSLIP rows only raise Boeking past Bnr, so nothing else is
                        ' written.
                        For A As Integer = 1 To SlLaatste
                            For B As Integer = 1 To 15
                                lsf(Teller, B) = SL(A, B)
                            Next
                            Teller = Teller + 1
                        Next

                    End If

                End If
            Loop

            Oude = ""
        Catch ex As Exception
            ErModule = "PremieKorr - Frm5Log - BoekingNaarLSF"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the premium of a row coded 950 to 959 from its base as the new percentage times
    ''' the base, rounded half up, but only when the row's percentage equals ProcOud.
    ''' </summary>
    Public Sub ResWijz(ByVal Rw As Integer)
        Try
            If Val(SL(Rw, 4)) = ProcOud Then
                If (Val(SL(Rw, 1)) >= 950) And (Val(SL(Rw, 1)) < 960) Then
                    Oude = "Gevonden: Grondslag " & SL(Rw, 2) & ". Premie " & SL(Rw, 3)
                    With LA
                        .Items.Add(Oude)
                        .SelectedIndex = .Items.Count - 1
                    End With


                    ' The product is treated as cents: 12345.6 gives Int 12345 and Rest 0.6, so it
                    ' rounds up to 12346, which is later formatted as "123.46".
                    NwePremie = ProcNw * Val(SL(Rw, 2))
                    NwePremie = Int(NwePremie)
                    Rest = ProcNw * Val(SL(Rw, 2)) - NwePremie
                    If Rest >= 0.5 Then
                        NwePremie = NwePremie + 1
                    End If
                    Oude = NwePremie.ToString
                    ' Pads to at least three digits so a decimal point can go before the last two:
                    ' 5 becomes "005" and then "0.05".
                    Do Until Len(Oude) >= 3
                        Oude = "0" & Oude
                    Loop

                    Oude = Strings.Left(Oude, Len(Oude) - 2) & "." & Strings.Right(Oude, 2)

                    With LA
                        .Items.Add("Nieuwe premie " & ProcNwTx & "%: " & Oude)
                        .SelectedIndex = .Items.Count - 1
                    End With

                    ' Column 3 gets the new premium text and column 4 the new percentage, so a
                    ' second pass over this row no longer matches ProcOud.
                    SL(Rw, 3) = Oude : SL(Rw, 4) = DoubleToString(ProcNw)
                End If
            End If
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm5Log - Sub ResWijz"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the premium change to the amount in SL(4,1): an old premium of 100.00, a new one of
    ''' 103.50 and an SL(4,1) of 500 give "503.50".
    ''' </summary>
    Private Sub KostprijsSommen(ByVal oudePremie As Double, ByVal nieuwePremie As Double)
        ' kostenplaatsregel aanpassen met de gewijzigde premie.
        Dim verandering As Double = nieuwePremie - oudePremie
        Dim oudeKostprijs As Double = Val(GeneralFunctions.SL(4, 1))
        Dim nieuweKostprijs As Double = oudeKostprijs + verandering
        GeneralFunctions.SL(4, 1) = DoubleToDecs(nieuweKostprijs, 2)
    End Sub

    ''' <summary>
    ''' Changes one premium row in SL when its percentage equals ProcOud and the row is not both a
    ''' basis row and marked as an uitkering. A 7xx or 8xx row followed by an 8xx row is scaled by
    ''' new over old percentage. Any other 7xx or 8xx row is recomputed from its base, and rows with
    ''' other codes are only logged.
    ''' </summary>
    Public Sub PremWijz(ByVal Pw As Integer)
        Try
            Dim NwePremieBijz As Double
            ' ToLower makes both text tests ignore case.
            Dim IsBasis As Boolean = SL(Pw, 5).ToLower.Contains("wnswaobasis*")
            Dim IsUitkering As Boolean = SL(Pw, 12).ToLower.Contains("uitkering")
            Dim BasisUitkering As Boolean = IsBasis And IsUitkering
            Dim ProcRegel As Double = Val(SL(Pw, 4))
            Dim ProcGelijk As Boolean = ProcRegel = Val(ProcOud)

            If Not BasisUitkering And ProcGelijk Then
                ' Employer rows have codes 700 to 899; BijzVolgt checks whether the next row is an
                ' 8xx row.
                Dim WgDeel As Boolean = Val(SL(Pw, 1)) >= 700 And Val(SL(Pw, 1)) < 900
                Dim BijzVolgt As Boolean = Val(SL(Pw + 1, 1)) >= 800 And Val(SL(Pw + 1, 1)) < 900
                If WgDeel And BijzVolgt Then

                    Fase = 501
                    Oude = "Gevonden: Grondslag " & SL(Pw, 2) & ". Premie " & SL(Pw, 3)
                    LA.Items.Add(Oude)
                    LA.SelectedIndex = LA.Items.Count - 1
                    Fase = 503

                    ' The old premium is scaled and cut down to cents, not rounded: ProcNw 5, old
                    ' percentage 4 and premium 80.00 give 100.00, which becomes 10000 and then
                    ' "100.00".
                    NwePremie = ProcNw / Val(SL(Pw, 4)) * Val(SL(Pw, 3))
                    ' Hier ontstaat de afkapfout / afrondfout !
                    NwePremie = Int(NwePremie * 100)

                    Oude = NwePremie.ToString
                    Fase = 505

                    Do Until Len(Oude) >= 3
                        Oude = "0" & Oude
                    Loop
                    Fase = 507
                    Oude = Strings.Left(Oude, Len(Oude) - 2) & "." & Strings.Right(Oude, 2)
                    NwePremie = Val(Oude)

                    Dim oudePremie = Val(SL(Pw, 3))
                    ' Only this row's change reaches KostprijsSommen; the BIJZ row changed below
                    ' is not passed to it.
                    KostprijsSommen(oudePremie, NwePremie)

                    If IsBasis Then
                        Dim premieTekst = "Hoog"
                        ' Column 12 records "Laag" when the new percentage equals AP(41) and
                        ' "Hoog" otherwise, and the next row gets the same tag when its code ends
                        ' in the same two digits.
                        If ProcNw = AP(41) Then premieTekst = "Laag"
                        SL(Pw, 12) = premieTekst
                        If Val(Strings.Right(SL(Pw, 1), 2)) = Val(Strings.Right(SL(Pw + 1, 1), 2)) Then SL(Pw + 1, 12) = premieTekst
                    End If

                    SL(Pw, 3) = Oude
                    Fase = 511
                    ' Volgende deel betreft aanpassen BIJZ grondslag
                    If Val(Strings.Right(SL(Pw, 1), 2)) = Val(Strings.Right(SL(Pw + 1, 1), 2)) Then
                        Oude = "BijzGrondslag " & GeneralFunctions.FormatNumber(Val(SL(Pw + 1, 2)), 2, False, False, False, 0)
                        Oude += ". Premie " & GeneralFunctions.FormatNumber(Val(SL(Pw + 1, 3)), 2, False, False, False, 0)
                        With LA
                            .Items.Add(Oude)
                            .SelectedIndex = .Items.Count - 1
                        End With

                        Dim testVal = Val(SL(Pw + 1, 3))
                        ' Uses ProcRegel, the old percentage read before column 4 is overwritten,
                        ' so both rows are scaled by the same ratio.
                        NwePremieBijz = ProcNw / ProcRegel * testVal
                        NwePremieBijz = Int(NwePremieBijz * 100)

                        Dim u1 = NwePremieBijz.ToString

                        Do Until Len(u1) >= 3
                            u1 = "0" & u1
                        Loop
                        u1 = Strings.Left(u1, Len(u1) - 2) & "." & Strings.Right(u1, 2)

                        SL(Pw + 1, 3) = u1
                        SL(Pw, 4) = DoubleToString(ProcNw) : SL(Pw + 1, 4) = DoubleToString(ProcNw)
                        With LA
                            .Items.Add("Nieuwe premies BIJZ " & ProcNwTx & "%: " & SL(Pw, 3) & " en " & u1)
                            .SelectedIndex = .Items.Count - 1
                        End With
                    Else
                        ' Without a matching partner, only this row's percentage is updated; its
                        ' premium was already set above.
                        SL(Pw, 4) = DoubleToString(ProcNw)
                        With LA
                            .Items.Add("BIJZ overgeslagen want andere inhouding")
                            .SelectedIndex = .Items.Count - 1
                        End With
                    End If


                ElseIf WgDeel Then
                    ' Without a following 8xx row, the premium is recomputed from the base with
                    ' half-up rounding, as in ResWijz, instead of scaled from the old premium.
                    Fase = 611
                    Oude = "Gevonden: Grondslag " & SL(Pw, 2) & ". Premie " & SL(Pw, 3)
                    With LA
                        .Items.Add(Oude)
                        .SelectedIndex = .Items.Count - 1
                    End With

                    Fase = 615
                    NwePremie = ProcNw * Val(SL(Pw, 2))
                    NwePremie = Int(NwePremie)
                    Rest = ProcNw * Val(SL(Pw, 2)) - NwePremie
                    If Rest >= 0.5 Then
                        NwePremie = NwePremie + 1
                    End If
                    Fase = 617
                    ' Swaps any comma for a point so the decimal-point formatting and the later
                    ' Val both work on the same text.
                    Oude = Replace(NwePremie.ToString, ",", ".")
                    Do Until Len(Oude) >= 3
                        Oude = "0" & Oude
                    Loop

                    Oude = Strings.Left(Oude, Len(Oude) - 2) & "." & Strings.Right(Oude, 2)
                    Fase = 621
                    With LA
                        .Items.Add("Nieuwe premie " & ProcNwTx & "%: " & Oude)
                        .SelectedIndex = .Items.Count - 1
                    End With


                    ' Val reads the formatted text back, so KostprijsSommen gets the premium in
                    ' currency units rather than cents.
                    NwePremie = Val(Oude)
                    Dim oudePremie = Val((SL(Pw, 3)))
                    KostprijsSommen(oudePremie, NwePremie)

                    SL(Pw, 3) = Oude : SL(Pw, 4) = DoubleToString(ProcNw)
                    Oude = ""

                    If IsBasis Then
                        Dim premieTekst = "Hoog"
                        If ProcNw = AP(41) Then premieTekst = "Laag"
                        SL(Pw, 12) = premieTekst
                    End If

                Else
                    ' Geen werkgever deel premie. Dus overslaan
                    With LA
                        ' Rows below 700 or from 900 up are logged but left unchanged.
                        .Items.Add("Premie gevonden die geen werkgeversdeel is: niet aangepast.")
                        .SelectedIndex = .Items.Count - 1
                    End With
                End If

            Else
                ' A row whose percentage differs from ProcOud is left alone, which also keeps rows
                ' that were already converted from being changed twice.
                Dim proc = SL(Pw, 4)
                With LA
                    .Items.Add("Percentage " & proc & " ongelijk. Wordt niet aangepast.")
                    .SelectedIndex = .Items.Count - 1
                End With
            End If
            Fase = 699

        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm5Log - Sub PremWijz"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Scales employee-part rows coded 200 to 399 by new over old percentage, cut to cents, and
    ''' moves the net change into SL(3,5). Cor starts as the old premiums and has the new ones
    ''' subtracted, so it ends as the old total minus the new total.
    ''' </summary>
    Public Sub EmpdeelWijz(ByVal Ew As Integer)
        ' Hierin aanpassen:
        ' % kolom
        ' Premie
        ' Bij het berekenen wordt er dan een afkapfout gemaakt.
        ' Daarom eerst BIJZ uitrekenen en dan pas WW

        ' Dit werkt alleen als de NIEUWE premie sterk afwijkt van de oude
        ' premie. Dit omdat de correcties plaatsvindt aan de hand van de
        ' meest afwijkende premie.
        ' Des te meer er van af wordt gewezen, des te groter de fout!!
        Try
            If Val(SL(Ew, 4)) = ProcOud Then

                Dim NwePremieBijz As Double : Dim u1 As String : Dim Cor As Double : Cor = 0


                ' Skips an 8xx row that directly follows a 7xx or 8xx row.
                If Not (Val(SL(Ew, 1)) >= 800 And Val(SL(Ew, 1)) < 900 And
                        Val(SL(Ew - 1, 1)) >= 700 And Val(SL(Ew - 1, 1)) < 900) Then

                    ' Pair case: a 2xx or 3xx row followed by a 3xx row, with both premiums
                    ' rescaled together.
                    If Val(SL(Ew, 1)) >= 200 And Val(SL(Ew, 1)) < 400 And
                        Val(SL(Ew + 1, 1)) >= 300 And Val(SL(Ew + 1, 1)) < 400 Then
                        Oude = "Gevonden: Grondslag " & SL(Ew, 2) & ". Premie " & SL(Ew, 3)
                        Cor = Cor + Val(SL(Ew, 3))

                        With LA
                            .Items.Add(Oude)
                            .SelectedIndex = .Items.Count - 1
                        End With


                        ' EmpDeel overnemen
                        Oude = "BijzGrondslag " & SL(Ew + 1, 2) & ". Premie " & SL(Ew + 1, 3) : Cor = Cor + Val(SL(Ew + 1, 3))
                        With LA
                            .Items.Add(Oude)
                            .SelectedIndex = .Items.Count - 1
                        End With


                        NwePremie = ProcNw / Val(SL(Ew, 4)) * Val(SL(Ew, 3))
                        NwePremie = Int(NwePremie * 100)

                        Oude = NwePremie.ToString
                        Do Until Len(Oude) >= 3
                            Oude = "0" & Oude
                        Loop
                        Oude = Strings.Left(Oude, Len(Oude) - 2) & "." & Strings.Right(Oude, 2)

                        SL(Ew, 3) = Oude : Cor = Cor - Val(Oude)

                        ' Column 4 of row Ew still holds the old percentage here because it is
                        ' overwritten only after both premiums have been computed.
                        NwePremieBijz = ProcNw / Val(SL(Ew, 4)) * Val(SL(Ew + 1, 3))
                        NwePremieBijz = Int(NwePremieBijz * 100)

                        u1 = NwePremieBijz.ToString
                        Do Until Len(u1) >= 3
                            u1 = "0" & u1
                        Loop
                        u1 = Strings.Left(u1, Len(u1) - 2) & "." & Strings.Right(u1, 2)

                        SL(Ew + 1, 3) = u1 : Cor = Cor - Val(u1)

                        SL(Ew, 4) = Str(ProcNw) : SL(Ew + 1, 4) = Str(ProcNw)

                        With LA
                            .Items.Add("Nieuwe premies " & ProcNwTx & "%: " & Oude & " en " & u1)
                            .SelectedIndex = .Items.Count - 1
                        End With

                        ' Correctie van de effectieve premieafdracht
                        Getal = Math.Round(Getal, 2)

                        ' SL(3,5) minus Cor adds the net increase: old 50.00 plus 20.00, new 62.50
                        ' plus 25.00 gives Cor -17.50, so 1000.00 becomes 101750 cents, written as
                        ' "1017.50".
                        Getal = Math.Round((Val(SL(3, 5)) - Cor) * 100)
                        Oude = Getal.ToString
                        Do Until Len(Oude) >= 3
                            Oude = "0" & Oude
                        Loop
                        Oude = Strings.Left(Oude, Len(Oude) - 2) & "." & Strings.Right(Oude, 2)
                        SL(3, 5) = Oude

                    ElseIf Val(SL(Ew, 1)) >= 200 And Val(SL(Ew, 1)) < 400 Then

                        ' Single-row case: only row Ew is rescaled, and its difference alone goes
                        ' to SL(3,5).
                        Oude = "Gevonden: Grondslag " & SL(Ew, 2) & ". Premie " & SL(Ew, 3)
                        Cor = Cor + Val(SL(Ew, 3))
                        With LA
                            .Items.Add(Oude)
                            .SelectedIndex = .Items.Count - 1
                        End With

                        NwePremie = ProcNw / Val(SL(Ew, 4)) * Val(SL(Ew, 3))
                        NwePremie = Int(NwePremie * 100)
                        Oude = NwePremie.ToString
                        Do Until Len(Oude) >= 3
                            Oude = "0" & Oude
                        Loop
                        Oude = Strings.Left(Oude, Len(Oude) - 2) & "." & Strings.Right(Oude, 2)
                        Cor -= Val(Oude)

                        With LA
                            .Items.Add("Emp Nieuwe premie " & ProcNwTx & "%: " & Oude)
                            .SelectedIndex = .Items.Count - 1
                        End With

                        ' Correctie van de effectieve premieafdracht
                        SL(Ew, 3) = Oude : SL(Ew, 4) = Str(ProcNw)
                        Getal = Math.Round(Getal, 2)

                        ' Same cents conversion and formatting as in the pair case.
                        Getal = Math.Round((Val(SL(3, 5)) - Cor) * 100)
                        Oude = Getal.ToString
                        Do Until Len(Oude) >= 3
                            Oude = "0" & Oude
                        Loop
                        Oude = Strings.Left(Oude, Len(Oude) - 2) & "." & Strings.Right(Oude, 2)

                        SL(3, 5) = Oude


                    Else
                        ' Geen werkgevers deel premie gevonden 
                        ' Dus overslaan
                        With LA
                            .Items.Add("Premie gevonden die geen werkgeversdeel is: niet aangepast.")
                            .SelectedIndex = .Items.Count - 1
                        End With
                    End If
                End If
            Else
                With LA
                    .Items.Add("Percentage " & SL(Ew, 4) & " ongelijk. Wordt niet aangepast.")
                    .SelectedIndex = .Items.Count - 1
                End With
            End If

        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm5Log - Sub EmpdeelWijz"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Sets JA to 1 when the current booking lies inside the chosen range: by period number when
    ''' Keuze is 0, otherwise by the date in SL(1,3).
    ''' </summary>
    Public Sub GrensCheck()
        ' Jan. 1999. LogiSAL kent nu geen momentopnames meer, maar heeft een historie-bestand
        ' waarin alle veranderingen in documenten worden opgeslagen.
        ' Nu is het veld door LogiSAL aangepast als er 1 document in staat of ouder dan het
        ' Parameter 'betaling'. Op deze manier blijft bronheffing over oude salarisspecificaties
        ' bewaard. Doel van de procedure GrensCheck is om de wijzigingen door te voeren vanaf
        ' de parameter datum. Nu is officieel als parameterdatum de actuele datum genomen.

        Try
            ' JA starts at 0, so the booking is skipped unless a branch below sets it to 1.
            JA = 0
            If Keuze = 0 Then
                ' Bounds are inclusive: with Pvan 3 and Ptm 5, period 4 or 5 gives 1 and period 6
                ' gives 0.
                If Val(SL(1, 2)) >= Pvan And Val(SL(1, 2)) <= Ptm Then
                    JA = 1
                End If
            Else

                JA = 1
                ' A positive minute difference from the booking date to DDvan means the booking is
                ' earlier than the range start.
                Getal = DateDiff("n", CDatum(SL(1, 3), "00/00/0000"), DDvan)
                If Getal > 0 Then
                    JA = 0
                End If

                ' A positive difference from DDtm to the booking date means the booking is later
                ' than the range end; a booking exactly on either bound is kept.
                Getal = DateDiff("n", DDtm, CDatum(SL(1, 3), "00/00/0000"))
                If Getal > 0 Then
                    JA = 0
                End If

            End If


        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm5Log - Sub GrensCheck"
            ErPres()
        End Try
    End Sub

    Private Sub CmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles CmdCancel.Click
        ' Ends the whole application rather than just closing this form.
        QuitApplication()
    End Sub

End Class
