' Drives one step of the aangifte flow. The form's buttons lead on to the next form, back to
' employer selection, or out of the application, and the first Shown event runs Log1Actief once.
' The public routines fill shared module-level state. TellerNul zeroes the per-period totals.
' Eindheffingen6 and Afdrachtverminderingen6 read comma-separated files into EHB and SB and add
' their amounts to those totals. LbTabZoeken composes a code in Oude from the Emp fields.
' ControleerAwfOnder21 walks every employee's slips and totals the AWf-tagged amounts per period.
' Using OntslagenBinnen2M to choose the path, it calls BoekingNaarAwfLaag, BoekingNaarAwfHoog or
' BoekingNaarAwfHerzien to rewrite lines in lsf, then writes the slip file back. Fase and ErModule
' are set along the way before ErPres is called in each handler.
Imports SelnoDor.GeneralFunctions
Public Class Frm2Log1
    ''' <summary>
    ''' Set on the first Shown event, so Log1Actief runs at most once for this form instance.
    ''' </summary>
    Private Act1Gedaan As Boolean
    Dim TijdvakInDienstDagen(9999, 13) As Integer
    ''' <summary>
    ''' Rate percentages used by the BoekingNaarAwf routines and set by ControleerAwfOnder21, which
    ''' must run first; while they are 0, every recalculated amount becomes 0.00.
    ''' </summary>
    Dim AwfHoog As Double
    Dim AwfLaag As Double
    ''' <summary>
    ''' Log buffer that is copied to the clipboard at the end of ControleerAwfOnder21. msT is raised
    ''' before each write, so lines sit at 1..msT and slot 0 stays empty. Writing more than 3000
    ''' lines raises an index exception that ends the running routine in its handler.
    ''' </summary>
    Dim Mss(3000) As String
    Dim msT As Integer = 0

    Private Sub FrmLog1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub
    Private Sub FrmLog1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown
        ' Fase and ErBnaam are cleared so that a failure here is reported without values left by
        ' an earlier step.
        Fase = 0
        ErBnaam = ""
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control as Tab would; suppressing the key press
                ' keeps the Enter from also reaching the focused control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                ' Both F1 and F2 open the help at Helplink.
                Help.ShowHelp(Me, Helplink)
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - Form_KeyDown"
            ErPres()
        End Try
    End Sub


    Private Sub FrmLog1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Try
                ' Each cosmetic step has its own empty handler, so a failure there does not stop
                ' the rest of the load.
                Me.BringToFront()
            Catch ex As Exception
            End Try
            ' The print button's caption is reset here because cmdTusPrint_Click changes it to
            ' "Moment" while the next form opens.
            cmdTusPrint.Text = "Print"
            Try
                PB1.Visible = True
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - FrmLog1_Load"
            ErPres()
        End Try
    End Sub


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Dim i As Integer
            ' Builds the period code to look for in earlier returns. When WG(21) starts with 0, a
            ' non-digit or nothing, the code is AangifteTijdvak + 1 padded to two digits, so 2
            ' becomes "03". Otherwise 41 is added, so 2 becomes "43".
            If Val(Strings.Left(WG(21), 1)) = 0 Then
                Oude = IntegerToString(AangifteTijdvak + 1)
                If Len(Oude) = 1 Then Oude = "0" & Oude
            Else
                i = AangifteTijdvak + 1
                i += 40
                Oude = IntegerToString(i)
            End If
            Fase = 3
            ' For year corrections the duplicate check is skipped and the flow goes straight on to
            ' Frm3Log2.
            If Not JaarCorr Then
                For i = 1 To XLHlaatste
                    ConvertToInt32(Mid(XLHs(i), 22, 2))
                    ' Compares the two characters at positions 21-22 of each XLHs entry with the
                    ' code numerically, so "03" and "3" match. Oude is then overwritten with the
                    ' message text; both answers leave the loop, so the code is not needed again.
                    If Val(Mid(XLHs(i), 21, 2)) = Val(Oude) Then
                        Oude = "Voor dit tijdvak is reeds een aangifte ingediend."
                        Oude += vbCr & "U kunt de aangifte WEL (nog een keer) indienen als dat binnen de indientermijn van 1 maand"
                        Oude += vbCr & "na afloop van het tijdvak gebeurt. Is de indientermijn verlopen dan kunt u dit tijdvak "
                        Oude += vbCr & "corrigeren door dit tijdvak mee te nemen bij het volgende tijdvak. "
                        Oude += vbCr & "LogiSal kijkt bij elke aangifte of er correcties meegenomen dienen te worden op verschenen tijdvakken."
                        Oude += vbCr & "Dus het meenemen van correcties gaat automatisch."
                        Oude += vbCr & "Wilt u doorgaan?"
                        MessKop = "Controle op tijdvak"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If Antw = Windows.Forms.DialogResult.Yes Then
                            Exit For
                        Else
                            ' Answering No returns to Frm0WgKies instead of continuing to
                            ' Frm3Log2.
                            Frm0WgKies.Show()
                            Me.Close()
                            Exit Sub
                        End If
                    End If
                Next
            End If
            ' Reached when there is no duplicate, when the user answers Yes, or for a year
            ' correction.
            Frm3Log2.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - SubLog1Actief"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Composes a code for the current Emp record and hands it back through the shared Oude, not as
    ''' a return value, so callers must read it before another routine reuses Oude. Byzertje tells
    ''' which of the two code shapes was produced.
    ''' </summary>
    Public Sub LbTabZoeken()
        Try
            ' Oude starts as "999", so a failure before the final assignment leaves it at that
            ' value or at the period digit from the fallback path.
            Oude = "999"
            Fase = 41
            Byzertje = True
            'codes voor bijzondere beloningen
            'Bor-aanspraak
            If Val(Emp(72)) = 1 Then
                ' The checks run in priority order and the first match wins, each giving a
                ' three-digit code. Emp fields 72, 78, 75, 76 and 79 are flags tested with Val =
                ' 1. Emp(71) is compared as an exact string, so "06" does not match "6". Emp(58)
                ' is read by position with Mid, which counts from 1.
                Oude2 = "220"
                'code 220	Bijzonder beloningsregime beroepsonderwijs
            ElseIf Val(Emp(78)) = 1 Then
                'Chron ziek
                Oude2 = "220"
                'code 220	Bijzonder beloningsregime beroepsonderwijs
            ElseIf Val(Emp(75)) = 1 Then
                'Csubers
                Oude2 = "210"
                'code 210	Bijzonder beloningsregime csubers
            ElseIf Val(Emp(76)) = 1 Then
                'Wsw
                Oude2 = "221"
                'code 221	Bijzonder beloningsregime wsw-begeleider
            ElseIf Val(Emp(79)) = 1 Then
                'Jong leren werken
                Oude2 = "221"
                'code is 221	Bijzonder beloningsregime wsw-begeleider
            ElseIf Emp(71) = "6" Then
                'Aio
                Oude2 = "226"
            ElseIf Emp(71) = "5" Then
                'Rio
                Oude2 = "228"
            ElseIf Emp(71) = "9" Then
                'LOI
                Oude2 = "227"
            ElseIf Emp(71) = "12" Then
                'Vio
                Oude2 = "226"
                'er is geen aparte code, de code van Aio wordt gebruikt
            ElseIf Emp(71) = "11" Then
                'Oio
                Oude2 = "227"
            ElseIf Mid(Emp(58), 12, 1) = "1" Then
                'een jaar in NL
                Oude2 = "940"
            ElseIf Mid(Emp(58), 15, 1) = "1" Then
                'TWV
                Oude2 = "950"
            ElseIf Val(Emp(56)) = 2 Then
                'geen bijzondere beloning
                Oude2 = "999"
            Else
                ' Fallback path when no special case matched. The first digit comes from Emp(71):
                ' 3, 5, 6, 7, or 0 for any other value. The second digit is 1 when Val(Emp(68)) is
                ' 0 and 2 otherwise. Example: Emp(71) "2", Emp(68) "0" and Emp(90) "1" give "5" &
                ' "1" & "3" = "513".
                Byzertje = False
                If Emp(71) = "1" Or Emp(71) = "7" Then
                    Oude2 = "3"
                    'ABP
                ElseIf Emp(71) = "2" Or Emp(71) = "8" Then
                    'Oop
                    Oude2 = "5"
                    'UBC
                ElseIf Emp(71) = "3" Then
                    'PBB
                    Oude2 = "6"
                    'UWV
                ElseIf Emp(71) = "10" Or Emp(71) = "4" Then
                    'PFZW
                    Oude2 = "7"
                Else
                    Oude2 = "0"
                End If
                If Val(Emp(68)) = 0 Then
                    Oude2 &= "1"
                    'basis dga
                Else
                    Oude2 &= "2"
                    'gedeelt dga
                End If
                ' Emp(90) values 1 to 4 decide the third digit even when Emp(77) is 1; Emp(77)
                ' only counts when Emp(90) is outside that range, and the default is "2".
                If Val(Emp(90)) = 1 Then
                    'maand
                    Oude = "3"
                ElseIf Val(Emp(90)) = 2 Then
                    'week
                    Oude = "4"
                ElseIf Val(Emp(90)) = 3 Then
                    'dag
                    Oude = "1"
                ElseIf Val(Emp(90)) = 4 Then
                    'spec
                    Oude = "5"
                ElseIf Val(Emp(77)) = 1 Then
                    'sw
                    Oude = "1"
                Else
                    Oude = "2"
                    'herberekening door peildatum
                End If
                ' Oude is used as scratch for the third digit before it is overwritten with the
                ' whole code below.
                Oude2 &= Oude
            End If
            Oude = Oude2
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - SubLbTabZoeken"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Resets every shared accumulator before a run; the reading and AWf routines only add to
    ''' these, so skipping this would carry totals over. The 3-D arrays are indexed as (set 0 or 1,
    ''' employee number 0-9999, period 0-12). OntslagenBinnen2M reads AantVerlU the same way, with
    ''' wNemerNr as the middle index.
    ''' </summary>
    Public Sub TellerNul()
        Try
            Fase = 4
            For m00 = 0 To 1
                For i = 0 To 9999
                    For p = 0 To 12
                        AantCuWk(m00, i, p) = 0
                        AantVerlU(m00, i, p) = 0
                        BedrRntKstvPersl(m00, i, p) = 0
                        BijdrZvw(m00, i, p) = 0
                        CtrctLn(m00, i, p) = 0
                        GrBijdrZvw(m00, i, p) = 0
                        PrLnUfo(m00, i, p) = 0
                        GrWgaWhk(m00, i, p) = 0
                        IngLbPh(m00, i, p) = 0
                        LnInGld(m00, i, p) = 0
                        LnLbPh(m00, i, p) = 0
                        LnOwrk(m00, i, p) = 0
                        LnSV(m00, i, p) = 0
                        LnTabBB(m00, i, p) = 0
                        OpbAvwb(m00, i, p) = 0
                        OpgRchtVakbsl(m00, i, p) = 0
                        OpnAvwb(m00, i, p) = 0
                        OpslWko(m00, i, p) = 0
                        PrAofHg(m00, i, p) = 0
                        PrAofLg(m00, i, p) = 0
                        PrAofUit(m00, i, p) = 0
                        PrAwfHg(m00, i, p) = 0
                        PrAWfHz(m00, i, p) = 0
                        PrAwfLg(m00, i, p) = 0
                        PrAwfUit(m00, i, p) = 0
                        PrGebrAut(m00, i, p) = 0
                        PrlnAofAnwHg(m00, i, p) = 0
                        PrlnAofAnwLg(m00, i, p) = 0
                        PrlnAofAnwUit(m00, i, p) = 0
                        PrlnAwfAnwLg(m00, i, p) = 0
                        PrlnWhkAnw(m00, i, p) = 0
                        PrUFO(m00, i, p) = 0
                        PrWgaWhk(m00, i, p) = 0
                        Reisk(m00, i, p) = 0
                        VakBsl(m00, i, p) = 0
                        VerrArbKrt(m00, i, p) = 0
                        VerstrAanv(m00, i, p) = 0
                        WghZvw(m00, i, p) = 0
                        WrdLn(m00, i, p) = 0
                    Next
                Next
            Next
            ' Period totals for both sets and periods 0-12; Eindheffingen6 and
            ' Afdrachtverminderingen6 add into set 1.
            Fase = 6
            For p = 0 To 1
                For i = 0 To 12
                    EHVUT(p, i) = 0
                    EHwerk(p, i) = 0
                    EHPublUitk(p, i) = 0
                    EHGebrAuto(p, i) = 0
                    AVZeev(p, i) = 0
                    VrlAVSO(p, i) = 0
                Next
            Next

            ' Three string tables of 14 periods by 101 entries are cleared together with their
            ' per-period counts.
            For p = 0 To 13
                For w = 0 To 100
                    IntrekP(p, w) = ""
                    IntrekS(p, w) = ""
                    IntrekN(p, w) = ""
                Next
                IntrekTeller(p) = 0
            Next
            Fase = 1596
            ' Per-employee text fields and per-period flags are reset to empty strings and False.
            For w00 = 0 To 9999
                For w01 = 0 To 12
                    GebdatAgg(w00, w01) = ""
                    DIDAgg(w00, w01) = ""
                    DUDAgg(w00, w01) = ""
                    ErIsBoeking(w00, w01) = False
                    EmpInCorr(w00, w01) = False
                Next
                GebdatEmp(w00) = ""
                DIDEmp(w00) = ""
                DUDEmp(w00) = ""
            Next
            ' SofIV is cleared only up to SofIVlaatste, which this routine leaves unchanged.
            Fase = 1599
            'Nu de socverz
            For i = 1 To SofIVlaatste
                SofIV(i) = ""
            Next
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - SubTellerNul"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Reads EINDH.DAT from the employer's folder into EHB(row, field), both counted from 1. Each
    ''' record's amount in field 13 is then added to one of four period totals in set 1. The total
    ''' is chosen by the first two characters of field 6 and the period whose LaTV range holds the
    ''' date in field 2. TellerNul must have run so that the totals start at zero.
    ''' </summary>
    Public Sub Eindheffingen6()
        Dim li As Integer
        Dim index As Integer
        Dim t As Integer
        Try
            Fase = 310 'Eindheffingen
            EHBlaatste = 0
            ' Twee(1..10) is reset before the file is read.
            For i = 1 To 10 : Twee(i) = 0 : Next
            ErBnaam = Pad & WgNr & "\" & WgNr & "EINDH.DAT"
            ' Fase 801 marks the open step. If the TextFieldParser constructor throws, the outer
            ' handler sees 801 and leaves without reporting, so a missing file simply means no
            ' records.
            Fase = 801 'fout bij openen bestanden
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(ErBnaam)
                Dim currentRow As String()
                ' Once the file is open, Fase moves on so that later failures are reported through
                ' ErPres.
                Fase = 6
                With MyReader
                    .TextFieldType = FileIO.FieldType.Delimited
                    .Delimiters = New String() {","}
                    Try
                        Do While Not .EndOfData
                            currentRow = .ReadFields()
                            ' li counts rows read so far and index counts fields within a row,
                            ' restarted for each row. ErBnaam keeps "field= row" so that a failure
                            ' can name the position.
                            li += 1
                            For p = 0 To currentRow.Length - 1
                                index += 1
                                ErBnaam = index.ToString & "= " & li.ToString
                                Oude = currentRow(p)
                                ' Each field is passed through AanhalingstekensWeg before it is
                                ' stored.
                                EHB(li, index) = AanhalingstekensWeg(Oude)
                            Next
                            index = 0
                        Loop
                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        ' A malformed line ends the reading. Rows read before it are kept, because
                        ' EHBlaatste is taken from li after the loop.
                        ErBnaam &= " malformed"
                        ErPres()
                    Catch ex As Exception
                        ErPres()
                    End Try
                End With
                EHBlaatste = li
            End Using
            Fase = 313
            For i = 1 To EHBlaatste
                Fase = 4053
                For t = 0 To 12
                    ' Finds the period t with LaTV(t, 0) ≤ date ≤ LaTV(t, 1). If no period
                    ' matches, the record is skipped.
                    Dim verschil As Integer = ConvertToInt32(DateDiff("d", CDatum(LaTV(t, 0), "00/00/0000"), CDatum(EHB(i, 2), "00/00/0000")))
                    ' Both differences are whole days, so the range is inclusive at both ends: a
                    ' date equal to LaTV(t, 0) or LaTV(t, 1) falls in period t.
                    Getal = DateDiff("d", CDatum(EHB(i, 2), "00/00/0000"), CDatum(LaTV(t, 1), "00/00/0000"))
                    If verschil >= 0 And Getal >= 0 Then
                        periodNr = t
                        Exit For
                    End If
                Next
                ' When no period matches, the loop ends with t = 13, which is why the test is t >
                ' 12; the record is then skipped rather than booked to the previous record's
                ' periodNr.
                If t > 12 Then Continue For
                Fase = 4061
                If Strings.Left(EHB(i, 6), 2) = "2G" Then
                    ' Val reads the amount with a dot as decimal separator, so "12.50" adds 12.5
                    ' and an empty field adds 0. Example: a record dated inside period index 2
                    ' with a code starting "2L" adds its amount to EHwerk(1, 2).
                    EHPublUitk(1, periodNr) += Val(EHB(i, 13)) 'verst weg
                ElseIf Strings.Left(EHB(i, 6), 2) = "2I" Then
                    EHVUT(1, periodNr) += Val(EHB(i, 13)) 'verst weg
                ElseIf Strings.Left(EHB(i, 6), 2) = "2L" Then
                    EHwerk(1, periodNr) += Val(EHB(i, 13)) 'verst weg
                ElseIf Strings.Left(EHB(i, 6), 2) = "2K" Then
                    EHGebrAuto(1, periodNr) += Val(EHB(i, 13)) 'uitk betaalbaar
                Else
                    ' Any unknown code shows a message unless LaSerie is set, and is marked as a
                    ' suspected error.
                    If Not LaSerie Then MessageBox.Show("EINDHEFFING " & EHB(i, 6) & " KAN NIET WORDEN TOEGEKEND. WAARSCHUW RENVOFEN.")
                    ' VermoedFout is set for every unassignable code, even when LaSerie suppresses
                    ' the message.
                    VermoedFout = True
                End If
            Next
            Fase = 500
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - SubEindheffingen6"
            If Fase = 801 Then
                Err.Clear()
                Exit Sub
            End If
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same read-and-assign pattern as Eindheffingen6, applied to SUBS.DAT and stored in SB. The
    ''' date is in field 2, the code in field 3 (compared without regard to case) and the amount in
    ''' field 4. "3H" adds to AVZeev and "3M" to VrlAVSO, in set 1 at the matched period.
    ''' </summary>
    Public Sub Afdrachtverminderingen6()
        Dim m00 As Integer
        Dim li As Integer
        Dim index As Integer
        Dim t As Integer
        Try
            Fase = 350
            SBlaatste = 0
            ' Drie(1..15) is reset before the file is read.
            For i = 1 To 15 : Drie(i) = 0 : Next
            ErBnaam = Pad & WgNr & "\" & WgNr & "SUBS.DAT"
            ' As in Eindheffingen6, a failure while opening SUBS.DAT ends the routine silently
            ' through the Fase 801 test below.
            Fase = 801 'fout bij openen bestanden
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(ErBnaam)
                Dim currentRow As String()
                Fase = 6
                With MyReader
                    .TextFieldType = FileIO.FieldType.Delimited
                    .Delimiters = New String() {","}
                    Try
                        Do While Not .EndOfData
                            currentRow = .ReadFields()
                            li += 1
                            For p = 0 To currentRow.Length - 1
                                index += 1
                                ErBnaam = index.ToString & "= " & li.ToString
                                Oude = currentRow(p)
                                SB(li, index) = AanhalingstekensWeg(Oude)
                            Next
                            index = 0
                        Loop
                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        ErBnaam &= " malformed"
                        ErPres()
                    Catch ex As Exception
                        Dim ErrorCode As Integer = Err.Number
                        ErPres()
                    End Try
                End With
                SBlaatste = li
            End Using
            Fase = 364
            For i = 1 To SBlaatste
                For t = 0 To 12
                    ' m00 mirrors t. A record that matches no period leaves t at 13 and is
                    ' skipped.
                    m00 = t
                    Dim verschil As Integer = ConvertToInt32(DateDiff("d", CDatum(LaTV(m00, 0), "00/00/0000"), CDatum(SB(i, 2), "00/00/0000")))
                    Getal = DateDiff("d", CDatum(SB(i, 2), "00/00/0000"), CDatum(LaTV(m00, 1), "00/00/0000"))
                    If verschil >= 0 And Getal >= 0 Then
                        periodNr = m00
                        Exit For
                    End If
                Next
                If t > 12 Then Continue For

                If UCase(Strings.Left(SB(i, 3), 2)) = "3H" Then
                    AVZeev(1, periodNr) += Val(SB(i, 4))
                ElseIf UCase(Strings.Left(SB(i, 3), 2)) = "3M" Then
                    VrlAVSO(1, periodNr) += Val(SB(i, 4))
                Else
                    ' An unknown code always shows this message, without checking LaSerie, and
                    ' VermoedFout is not set. ErBnaam still holds the last "field= row" position
                    ' from reading.
                    MessageBox.Show("AFDRACHTVERM " & SB(i, 3) & " KAN NIET WORDEN TOEGEKEND. WAARSCHUW RENVOFEN." & ErBnaam)
                End If
            Next
            Fase = 464
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - SubAfdrachtverminderingen6"
            ' Only the open step is silenced; any other failure goes to ErPres.
            If Fase = 801 Then
                Err.Clear()
                Exit Sub
            End If
            ErPres()
        End Try
    End Sub
    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try
            ' SchrijfOpenModuleFix is called with False and the per-user module key before
            ' QuitApplication; ControleerAwfOnder21 uses the same pair when it stops on a wrong
            ' year.
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - cmdX_click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdTusPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTusPrint.Click
        Try
            ErBnaam = ""
            Fase = 0
            ' All buttons are disabled and the wait cursor is shown before the next form opens, so
            ' a second click cannot start another step.
            ToolStripStatusLabel1.Visible = True
            cmdOK.Enabled = False
            cmdTusPrint.Enabled = False
            cmdX.Enabled = False
            CmdTerug.Enabled = False
            Cursor = Cursors.WaitCursor
            Refresh()
            ' Year corrections and AllTheWay runs skip FrmPr1 and go straight to Frm3Log2.
            If JaarCorr Then
                Frm3Log2.Show()
            ElseIf AllTheWay Then
                Frm3Log2.Show()
            Else
                ' The caption change is painted at once by the Refresh that follows, before FrmPr1
                ' opens.
                cmdTusPrint.Text = "Moment"
                Refresh()
                FrmPr1.Show()
            End If
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - cmdTusPrint_click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' AlleVarLeeg runs before returning to Frm0WgKies.
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - cmdTusPrint_click"
            ErPres()
        End Try
    End Sub

    Private Sub Frm2Log1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' The status label is hidden, the buttons are enabled and the form is repainted before
            ' Log1Actief runs, so the enabled controls are on screen while it works.
            ToolStripStatusLabel1.Visible = False
            cmdOK.Enabled = True
            cmdTusPrint.Enabled = True
            cmdX.Enabled = True
            CmdTerug.Enabled = True
            Refresh()
            If Not Act1Gedaan Then
                Act1Gedaan = True
                Log1Actief()
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - Form_Shown"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' For every employee, checks the AWf-tagged booking lines against the rules below and rewrites
    ''' them through the BoekingNaarAwf routines. Changed slips are written back, and the whole log
    ''' is copied to the clipboard. Employees dismissed within two months follow the Herzien path
    ''' after a question. Other employees younger than 22 at year end are checked period by period
    ''' against age 21 at the period start and an hour threshold.
    ''' </summary>
    Private Sub ControleerAwfOnder21()
        Try
            Dim EmpGewijzigd As Boolean = False
            Dim BoekingAangepast As Boolean = False
            Dim i As Integer
            Dim BoekingTeller As Integer
            Dim Soort As String
            Dim Klembord As String
            Fase = 1000
            msT += 1 : Mss(msT) = "Controle ontslagen binnen 2 maanden en werknemers <21 op juiste toepassing Awf tarief" : LL.Items.Add(Mss(msT))
            Fase = 1010
            ' AwfHoog comes from AP(29). AwfLaag is taken from the WG slot labelled "WNSWE*",
            ' scanning the eleven slots at 350, 380, ... 650, where the last match wins. Without a
            ' match it falls back to AwfHoog - 5, so 7.5 gives 2.5.
            AwfHoog = AP(29)
            For i = 350 To 650 Step 30
                If WG(i + 2) = "WNSWE*" Then AwfLaag = Val(WG(i + 5))
            Next
            If AwfLaag = 0 Then
                AwfLaag = AwfHoog - 5
            End If

            Fase = 1100
            For wNemrTeller = 1 To EmpLaatste
                ' The first four characters of EmpDex give the employee number. LeesEmpStam is
                ' called before any check reads Emp.
                EmpNr = Strings.Left(EmpDex(wNemrTeller), 4)
                wNemerNr = ConvertToInt32(EmpNr)
                Fase = 1110
                Call LeesEmpStam()
                Dim DeTeJongeDieWeg1 As Boolean = False
                Dim DeTeJongeDieWeg2 As Boolean = False
                Fase = 1115
                ' DeTeJongeDieWeg2 is set only for a dismissal within two months and selects the
                ' Herzien path later; DeTeJongeDieWeg1 only decides whether the slips are read at
                ' all. Emp(58).Substring(26, 1) is the 27th character, because Substring counts
                ' from 0 unlike Mid. Emp(58) must therefore hold at least 27 characters, or the
                ' whole routine ends in its handler.
                If OntslagenBinnen2M() Then
                    DeTeJongeDieWeg1 = True
                    DeTeJongeDieWeg2 = True
                Else
                    Fase = 1120
                    If BepaalLeeftijd(Emp(10), "31/12/" & ditJaar.ToString) < 22 AndAlso Emp(58).Substring(26, 1) <> "1" Then DeTeJongeDieWeg1 = True
                End If
                Fase = 1130
                EmpGewijzigd = False
                If DeTeJongeDieWeg1 Then
                    Fase = 1150
                    ' SL is cleared before LeesSlipFile so that no lines from the previous
                    ' employee remain.
                    For i = 1 To 150
                        For j = 0 To 5
                            SL(i, j) = ""
                        Next
                    Next
                    Call LeesSlipFile(WgNr, EmpNr)
                    Fase = 1160
                    If lsf(1, 1) <> "LEEG" Then
                        Fase = 1170
                        BoekingTeller = 0
                        BoeknEind = False
                        ' The four per-period totals are created anew for each employee, because a
                        ' Dim with bounds runs on every pass.
                        Dim AwfAggFlex(12) As Double
                        Dim AwfAggVast(12) As Double
                        Dim AwfAggHerz(12) As Double
                        Dim AwfAggWrd(12) As Double

                        ' LeesBoeking is called with 1, 2, 3, ... until it leaves "LEEG" in SL(1,
                        ' 1); SL(1, 3) holds the booking date.
                        Do Until BoeknEind
                            Fase = 1180
                            BoekingTeller += 1
                            Call LeesBoeking(BoekingTeller)
                            If SL(1, 1) = "LEEG" Then
                                BoeknEind = True
                            Else
                                Fase = 1190
                                For j = 0 To 12
                                    Fase = 1200
                                    ' A booking date whose last four characters differ from Jaar
                                    ' shows a message and quits the application.
                                    If Strings.Right(SL(1, 3), 4) <> Jaar Then
                                        Oude = "Slips van werknemer " & IntegerToString(wNemerNr) &
                                            " zijn niet van dit boekjaar. Aangifte wordt beeindigd."
                                        MessKop = "Jaar is fout"
                                        MessBody = Oude
                                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
                                        QuitApplication()
                                    End If
                                    Fase = 1210
                                    Dim verschil As Integer = ConvertToInt32(DateDiff("d", CDatum(LaTV(j, 0), "00/00/0000"), CDatum(SL(1, 3), "00/00/0000")))
                                    Getal = DateDiff("d", CDatum(SL(1, 3), "00/00/0000"), CDatum(LaTV(j, 1), "00/00/0000"))
                                    ' The range is inclusive at both ends, as in Eindheffingen6.
                                    If verschil >= 0 And Getal >= 0 Then
                                        periodNr = j
                                        Exit For
                                    End If
                                    Fase = 1219
                                Next
                                Fase = 1230
                                i = 19
                                ' Booking lines start at SL(20, ...) and run up to the line before
                                ' "EINDESLIP". Codes 200-399 are added with their sign flipped and
                                ' codes 700-899 as they are. Each amount goes into every total
                                ' whose tag SL(i, 12) contains AWFFlex, AWFVast or AWFHerzien.
                                ' Example: code 250 tagged "AWFVast" with amount "-12.34" adds
                                ' 12.34 to AwfAggVast, and code 750 with "5" adds 5.
                                Do While SL(i + 1, 1) <> "EINDESLIP"
                                    Fase = 1250
                                    i += 1
                                    If ConvertToInt32(SL(i, 1)) >= 200 And ConvertToInt32(SL(i, 1)) < 300 Then
                                        If InStr(SL(i, 12), "AWFFlex") > 0 Then
                                            AwfAggFlex(periodNr) += Val(SL(i, 3)) * -1
                                        End If
                                        If InStr(SL(i, 12), "AWFVast") > 0 Then
                                            AwfAggVast(periodNr) += Val(SL(i, 3)) * -1
                                        End If
                                        If InStr(SL(i, 12), "AWFHerzien") > 0 Then
                                            AwfAggHerz(periodNr) += Val(SL(i, 3)) * -1
                                        End If
                                    ElseIf ConvertToInt32(SL(i, 1)) >= 300 And ConvertToInt32(SL(i, 1)) < 400 Then
                                        If InStr(SL(i, 12), "AWFFlex") > 0 Then
                                            AwfAggFlex(periodNr) += Val(SL(i, 3)) * -1
                                        End If
                                        If InStr(SL(i, 12), "AWFVast") > 0 Then
                                            AwfAggVast(periodNr) += Val(SL(i, 3)) * -1
                                        End If
                                        If InStr(SL(i, 12), "AWFHerzien") > 0 Then
                                            AwfAggHerz(periodNr) += Val(SL(i, 3)) * -1
                                        End If
                                    ElseIf ConvertToInt32(SL(i, 1)) >= 700 And ConvertToInt32(SL(i, 1)) < 800 Then
                                        If InStr(SL(i, 12), "AWFFlex") > 0 Then
                                            AwfAggFlex(periodNr) += Val(SL(i, 3))
                                        End If
                                        If InStr(SL(i, 12), "AWFVast") > 0 Then
                                            AwfAggVast(periodNr) += Val(SL(i, 3))
                                        End If
                                        If InStr(SL(i, 12), "AWFHerzien") > 0 Then
                                            AwfAggHerz(periodNr) += Val(SL(i, 3))
                                        End If
                                    ElseIf ConvertToInt32(SL(i, 1)) >= 800 And ConvertToInt32(SL(i, 1)) < 900 Then
                                        If InStr(SL(i, 12), "AWFFlex") > 0 Then
                                            AwfAggFlex(periodNr) += Val(SL(i, 3))
                                        End If
                                        If InStr(SL(i, 12), "AWFVast") > 0 Then
                                            AwfAggVast(periodNr) += Val(SL(i, 3))
                                        End If
                                        If InStr(SL(i, 12), "AWFHerzien") > 0 Then
                                            AwfAggHerz(periodNr) += Val(SL(i, 3))
                                        End If
                                    End If
                                    Fase = 1259
                                Loop  'einde terugkerende boekingen
                                Fase = 1270
                                Soort = IntegerToString(ConvertToInt32(Emp(70)))
                                ' The double negative means SL(5, 4) is added only when Soort is
                                ' 11, 13, 15 or 17. AwfAggWrd is the figure the log reports as
                                ' hours; for any other Soort it stays 0, so the hour tests below
                                ' compare 0 with the threshold.
                                If Not (Soort <> "11" And Soort <> "13" And Soort <> "15" And Soort <> "17") Then
                                    AwfAggWrd(periodNr) += Val(SL(5, 4))
                                End If
                            End If 'SL(1, 1) <> "LEEG"
                            Fase = 1299
                        Loop  'bew.nr vastgesteld
                        Fase = 1400
                        ' The hour threshold is 52, or 48 when WG(21) starts with "1". WG(21) must
                        ' not be empty, since Substring(0, 1) would throw.
                        Dim TwoFourHours As Double = 52
                        If WG(21).Substring(0, 1) = "1" Then TwoFourHours = 48
                        ' Periods 0 through AangifteTijdvak are examined, so earlier periods of
                        ' the year are corrected too. Example for a period with only AWFVast
                        ' lines: age 19 at the period start, AwfAggVast 30 and AwfAggWrd 60
                        ' against a threshold of 52 lead to BoekingNaarAwfHoog; with 40 hours
                        ' nothing changes.
                        For perTeller = 0 To AangifteTijdvak
                            Fase = 1410
                            ' periodNr is set to the current period because the BoekingNaarAwf
                            ' routines use it in their log lines.
                            periodNr = perTeller
                            If DeTeJongeDieWeg2 Then
                                Fase = 14100
                                If AwfAggVast(periodNr) > 0 Then
                                    MessBody = wNemerNr.ToString &
                                        " Uit dienst binnen 2 maanden en AWf-laag is toegepast in periode " &
                                        (periodNr + 1).ToString & ". Wilt u dat LogiSal de boekingen aanpast (naar herzien)? "
                                    MessKop = "WAB: Ontslag binnen 2 maanden "
                                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                    ' Any answer other than No converts the period's AWFVast lines
                                    ' to AWFHerzien, which the Herzien branch below then leaves
                                    ' alone on a later run.
                                    If Antw <> Windows.Forms.DialogResult.No Then
                                        Call BoekingNaarAwfHerzien(periodNr)
                                        EmpGewijzigd = True
                                    End If
                                End If
                            Else
                                Fase = 14200
                                ' Periods that already contain AWFHerzien lines are only logged,
                                ' never changed.
                                If AwfAggHerz(periodNr) > 0 Then
                                    msT += 1 : Mss(msT) = wNemerNr.ToString & " Periode " & (periodNr + 1).ToString & "  <21 met AWfHerzien." : LL.Items.Add(Mss(msT))
                                    msT += 1 : Mss(msT) = wNemerNr.ToString & " Periode " & (periodNr + 1).ToString & "  LogiSal laat dit ongewijzigd. Aantal verloonde uren = " & AwfAggWrd(periodNr).ToString : LL.Items.Add(Mss(msT))
                                    LL.SelectedIndex = LL.Items.Count - 1
                                Else
                                    ' A period with both Flex and Vast lines is settled by hours
                                    ' alone. At or under the threshold, every Flex line becomes a
                                    ' low-rate Vast line; above it, every Vast line becomes Flex.
                                    If AwfAggFlex(periodNr) > 0 And AwfAggVast(periodNr) > 0 Then
                                        'hoog en laag
                                        Fase = 1420
                                        If LeeftijdEersteDagATV(LaTV(periodNr, 0), Emp(10), Emp(14)) < 21 Then
                                            Fase = 1430
                                            If AwfAggWrd(periodNr) <= TwoFourHours Then
                                                Fase = 1440
                                                msT += 1 : Mss(msT) = wNemerNr.ToString & " Periode " & (periodNr + 1).ToString & "  <21 Zowel Hoog als Laag. " : LL.Items.Add(Mss(msT))
                                                msT += 1 : Mss(msT) = wNemerNr.ToString & " Periode " & (periodNr + 1).ToString & "  AWf-tarief mag laag zijn. Aantal verloonde uren = " & AwfAggWrd(periodNr).ToString : LL.Items.Add(Mss(msT))
                                                LL.SelectedIndex = LL.Items.Count - 1
                                                Call BoekingNaarAwfLaag(periodNr)
                                                EmpGewijzigd = True
                                                Fase = 1459
                                            ElseIf AwfAggWrd(periodNr) > TwoFourHours Then
                                                Fase = 1460
                                                msT += 1 : Mss(msT) = wNemerNr.ToString & " Periode " & (periodNr + 1).ToString & "  <21 Zowel Hoog als Laag. " : LL.Items.Add(Mss(msT))
                                                msT += 1 : Mss(msT) = wNemerNr.ToString & " Periode " & (periodNr + 1).ToString & " AWf-tarief moet hoog zijn. Aantal verloonde uren = " & AwfAggWrd(periodNr).ToString : LL.Items.Add(Mss(msT))
                                                LL.SelectedIndex = LL.Items.Count - 1
                                                Call BoekingNaarAwfHoog(periodNr)
                                                EmpGewijzigd = True
                                                Fase = 1469
                                            End If
                                        End If
                                    ElseIf AwfAggFlex(periodNr) > 0 Then
                                        ' Only Flex lines: they move to the low rate when hours
                                        ' stay at or under the threshold; above it nothing
                                        ' changes.
                                        Fase = 1470
                                        If LeeftijdEersteDagATV(LaTV(periodNr, 0), Emp(10), Emp(14)) < 21 Then
                                            Fase = 1480
                                            If AwfAggWrd(periodNr) <= TwoFourHours Then
                                                Fase = 1490
                                                msT += 1 : Mss(msT) = wNemerNr.ToString & " Periode " & (periodNr + 1).ToString & "  < 21 AWf-tarief mag laag zijn. Aantal verloonde uren = " & AwfAggWrd(periodNr).ToString : LL.Items.Add(Mss(msT))
                                                LL.SelectedIndex = LL.Items.Count - 1
                                                Call BoekingNaarAwfLaag(periodNr)
                                                EmpGewijzigd = True
                                                Fase = 1499
                                            End If
                                        End If
                                    ElseIf AwfAggVast(periodNr) > 0 Then
                                        ' Only Vast lines: they move to the high rate when hours
                                        ' exceed the threshold. This is skipped when
                                        ' AardArbeidsverhouding(Emp(40)) is "83", when the 24th
                                        ' character of Emp(58) is "1", or when sociaalInformatie
                                        ' has contractDuur 0, SchriftelijkeAO 1 and
                                        ' invloedVerzekeringsPlicht other than 4 and 5.
                                        Fase = 1500
                                        If LeeftijdEersteDagATV(LaTV(periodNr, 0), Emp(10), Emp(14)) < 21 AndAlso
                                            Not (AardArbeidsverhouding(Emp(40)) = "83" Or Emp(58).Substring(23, 1) = "1" Or
                                            (sociaalInformatie.contractDuur = 0 And sociaalInformatie.SchriftelijkeAO = 1 And
                                            sociaalInformatie.invloedVerzekeringsPlicht <> 4 And sociaalInformatie.invloedVerzekeringsPlicht <> 5)) Then
                                            Fase = 1510
                                            If AwfAggWrd(periodNr) > TwoFourHours Then
                                                Fase = 1520
                                                msT += 1 : Mss(msT) = wNemerNr.ToString & " Periode " & (periodNr + 1).ToString & " <21 AWf-tarief moet hoog zijn. Aantal verloonde uren = " & AwfAggWrd(periodNr).ToString : LL.Items.Add(Mss(msT))
                                                LL.SelectedIndex = LL.Items.Count - 1
                                                Call BoekingNaarAwfHoog(periodNr)
                                                EmpGewijzigd = True
                                                Fase = 1529
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            Fase = 1599
                        Next
                        Fase = 1600
                    End If
                End If
                Fase = 1550
                ' The slip file is written only when some period was touched. EmpGewijzigd is set
                ' even if the called routine found no matching line.
                If EmpGewijzigd Then
                    Call SchrijfSlipFile(WgNr, EmpNr)
                    BoekingAangepast = True
                End If

            Next

            msT += 1 : Mss(msT) = "Einde controle werknemers ontslagen binnen 2 maanden en <21 op juiste toepassing Awf tarief" : LL.Items.Add(Mss(msT))
            Klembord = ""
            Clipboard.Clear()
            For lt = 1 To msT
                Klembord += Mss(lt) & System.Environment.NewLine
            Next
            Clipboard.SetText(Klembord)
            If BoekingAangepast Then
                BoekingAangepast = False
                MessBody = "Er zijn boekingen aangepast mbt AWf." & vbCr &
                                        "Zie de bovenste regels in het log op deze pagina." & vbCr &
                                        "U kunt die informatie ook plakken in een document of notepad." & vbCr &
                                        "Het journaal is nu dus ook gewijzigd."
                MessKop = "Boekingen aangepast."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - ControleerAwfOnder21"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Changes slip lines in lsf in memory only; the caller writes them back with SchrijfSlipFile.
    ''' Each slip starts at a "STARTSLIP" row whose field 3 is its date, and only slips dated inside
    ''' period sTijdvak are changed. Lines with field 15 "WNSWE*" and tag AWFFLEX are recalculated
    ''' at AwfLaag and retagged AWFVast.
    ''' </summary>
    Public Sub BoekingNaarAwfLaag(ByVal sTijdvak As Integer)
        Try
            Fase = 2010
            Dim EindField As Integer = 0
            Fase = 2020
            For w = 1 To lsfLaatste
                If lsf(w, 1) = "STARTSLIP" Then
                    Fase = 2025
                    Dim DezeSlip As Boolean = False
                    Dim verschil As Integer = ConvertToInt32(DateDiff("d", CDatum(LaTV(sTijdvak, 0), "00/00/0000"), CDatum(lsf(w, 3), "00/00/0000")))
                    Getal = DateDiff("d", CDatum(lsf(w, 3), "00/00/0000"), CDatum(LaTV(sTijdvak, 1), "00/00/0000"))
                    If verschil >= 0 And Getal >= 0 Then
                        DezeSlip = True
                    End If
                    Fase = 2030
                    If DezeSlip Then
                        ' The slip ends at the first "EINDESLIP" at or after its start; without
                        ' one, the edit range is capped at 100 rows past the start.
                        EindField = w + 100
                        For x As Integer = w To lsfLaatste
                            If lsf(x, 1) = "EINDESLIP" Then
                                EindField = x
                                Exit For
                            End If
                        Next
                        Fase = 2040
                        Dim tr As Boolean = False
                        For x As Integer = w To EindField
                            If lsf(x, 15) = "WNSWE*" And lsf(x, 12).ToUpper = "AWFFLEX" Then
                                ' Example: AwfLaag 2.5 and a base of "1234.56" in field 2 give
                                ' 30.864, stored as "30.86", and the rate becomes "2.5000".
                                ' Math.Round rounds halves to even, so 0.125 becomes 0.12. Format
                                ' follows the current culture, so a decimal comma is replaced by a
                                ' dot, keeping the value readable by Val.
                                Dim moneyTemp As Double = Math.Round((AwfLaag / 100) * Val(lsf(x, 2)), 2)
                                lsf(x, 3) = Format(moneyTemp, "####0.00").Replace(",", ".")
                                lsf(x, 4) = Format(AwfLaag, "##0.0000").Replace(",", ".")
                                ' Field 5 keeps its first 10 characters and gets a new suffix; a
                                ' field 5 shorter than that throws and stops the routine. Field 15
                                ' of the row four below STARTSLIP marks the whole slip as "LAAG".
                                lsf(x, 5) = lsf(x, 5).Substring(0, 10) & "AWf-Vast"
                                lsf(x, 12) = "AWFVast"
                                lsf(w + 4, 15) = "LAAG"
                                tr = True
                            End If
                        Next
                        Fase = 2050
                        If tr Then
                            ' Logged only when at least one line in the slip changed. periodNr is
                            ' the caller's value, which equals sTijdvak when called from
                            ' ControleerAwfOnder21.
                            msT += 1 : Mss(msT) = wNemerNr.ToString & " Periode " & (periodNr + 1).ToString & " Boeking " & lsf(w, 2) & " " & lsf(w, 3) & ". AwfHoog naar laag" : LL.Items.Add(Mss(msT))
                            LL.SelectedIndex = LL.Items.Count - 1
                        End If
                        Fase = 2059
                    End If
                End If
            Next
            Fase = 2099
        Catch ex As Exception
            ErModule = "LA - frm2Log1 - BoekingNaarAwfLaag"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of BoekingNaarAwfLaag: AWFVAST lines are recalculated at AwfHoog, retagged AWFFlex,
    ''' and the slip is marked "HOOG". It shares its Fase values with BoekingNaarAwfHerzien, so
    ''' ErModule is what tells the two apart in a report.
    ''' </summary>
    Public Sub BoekingNaarAwfHoog(ByVal sTijdvak As Integer)
        Try
            Fase = 3010
            Dim EindField As Integer = 0
            Fase = 3020
            For w = 1 To lsfLaatste
                If lsf(w, 1) = "STARTSLIP" Then
                    Fase = 3025
                    Dim DezeSlip As Boolean = False
                    Dim verschil As Integer = ConvertToInt32(DateDiff("d", CDatum(LaTV(sTijdvak, 0), "00/00/0000"), CDatum(lsf(w, 3), "00/00/0000")))
                    Getal = DateDiff("d", CDatum(lsf(w, 3), "00/00/0000"), CDatum(LaTV(sTijdvak, 1), "00/00/0000"))
                    If verschil >= 0 And Getal >= 0 Then
                        DezeSlip = True
                    End If
                    Fase = 3030
                    If DezeSlip Then
                        EindField = w + 100
                        For x As Integer = w To lsfLaatste
                            If lsf(x, 1) = "EINDESLIP" Then
                                EindField = x
                                Exit For
                            End If
                        Next
                        Fase = 3040
                        Dim tr As Boolean = False
                        For x As Integer = w To EindField
                            If lsf(x, 15) = "WNSWE*" And lsf(x, 12).ToUpper = "AWFVAST" Then
                                Dim moneyTemp As Double = Math.Round((AwfHoog / 100) * Val(lsf(x, 2)), 2)
                                lsf(x, 3) = Format(moneyTemp, "####0.00").Replace(",", ".")
                                lsf(x, 4) = Format(AwfHoog, "##0.0000").Replace(",", ".")
                                lsf(x, 5) = lsf(x, 5).Substring(0, 10) & "AWf-Flex"
                                lsf(x, 12) = "AWFFlex"
                                lsf(w + 4, 15) = "HOOG"
                                tr = True
                            End If
                        Next
                        Fase = 3050
                        If tr Then
                            msT += 1 : Mss(msT) = wNemerNr.ToString & " Periode " & (periodNr + 1).ToString & " Boeking " & lsf(w, 2) & " " & lsf(w, 3) & ". Awflaag naar hoog" : LL.Items.Add(Mss(msT))
                            LL.SelectedIndex = LL.Items.Count - 1
                        End If
                        Fase = 3059
                    End If
                End If
            Next
            Fase = 3999
        Catch ex As Exception
            ErModule = "LA - frm2Log1 - BoekingNaarAwfHoog"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates AWFVAST lines at AwfHoog and gives them the "AWf-Flex" description, as
    ''' BoekingNaarAwfHoog does, but tags them "AWFHerzien". ControleerAwfOnder21 then counts these
    ''' lines in AwfAggHerz and leaves such periods unchanged afterwards.
    ''' </summary>
    Public Sub BoekingNaarAwfHerzien(ByVal sTijdvak As Integer)
        Try
            Fase = 3010
            Dim EindField As Integer = 0
            Fase = 3020
            For w = 1 To lsfLaatste
                If lsf(w, 1) = "STARTSLIP" Then
                    Fase = 3025
                    Dim DezeSlip As Boolean = False
                    Dim verschil As Integer = ConvertToInt32(DateDiff("d", CDatum(LaTV(sTijdvak, 0), "00/00/0000"), CDatum(lsf(w, 3), "00/00/0000")))
                    Getal = DateDiff("d", CDatum(lsf(w, 3), "00/00/0000"), CDatum(LaTV(sTijdvak, 1), "00/00/0000"))
                    If verschil >= 0 And Getal >= 0 Then
                        DezeSlip = True
                    End If
                    Fase = 3030
                    If DezeSlip Then
                        EindField = w + 100
                        For x As Integer = w To lsfLaatste
                            If lsf(x, 1) = "EINDESLIP" Then
                                EindField = x
                                Exit For
                            End If
                        Next
                        Fase = 3040
                        Dim bb As Boolean = False
                        For x As Integer = w To EindField
                            If lsf(x, 15) = "WNSWE*" And lsf(x, 12).ToUpper = "AWFVAST" Then
                                Dim moneyTemp As Double = Math.Round((AwfHoog / 100) * Val(lsf(x, 2)), 2)
                                lsf(x, 3) = Format(moneyTemp, "####0.00").Replace(",", ".")
                                lsf(x, 4) = Format(AwfHoog, "##0.0000").Replace(",", ".")
                                lsf(x, 5) = lsf(x, 5).Substring(0, 10) & "AWf-Flex"
                                lsf(x, 12) = "AWFHerzien"
                                lsf(w + 4, 15) = "HOOG"
                                bb = True
                            End If
                        Next
                        Fase = 3050
                        If bb Then
                            msT += 1 : Mss(msT) = wNemerNr.ToString & " Periode " & (periodNr + 1).ToString & " Boeking " & lsf(w, 2) & " " & lsf(w, 3) & ". Awflaag naar herzien vanwege ontslag binnen 2 maanden" : LL.Items.Add(Mss(msT))
                            LL.SelectedIndex = LL.Items.Count - 1
                        End If
                        Fase = 3059
                    End If
                End If
            Next
            Fase = 3999
        Catch ex As Exception
            ErModule = "LA - frm2Log1 - BoekingNaarAwfHerzien"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the current employee has a valid dismissal date in Emp(19) that falls
    ''' before two calendar months after the start date in Emp(14), and none of the exclusions
    ''' applies. wNemerNr and Emp must already be set for that employee. Any exception leaves the
    ''' result False.
    ''' </summary>
    Public Function OntslagenBinnen2M() As Boolean
        Dim gevonden As Boolean = False
        Try
            Fase = 6332
            Dim WerknemerOntwijktAWfLaag As Boolean = False
            Dim WerknemerIs20Op1Jan As Boolean = False
            ' The age is taken at the end date of the reported period, LaTV(AangifteTijdvak, 1).
            If LeeftijdEersteDagATV(LaTV(AangifteTijdvak, 1), Emp(10), Emp(14)) < 21 Then WerknemerIs20Op1Jan = True
            If WerknemerIs20Op1Jan Then
                Dim WerknemerWerktWekelijks As Double = 0
                ' Hour threshold per period length: 52 for maand, 48 for 4weken, 156 for halfjaar
                ' and 624 for jaar. Any other TijdvakNaam leaves 0, which switches this exclusion
                ' off.
                If TijdvakNaam = "maand" Then
                    WerknemerWerktWekelijks = 52
                ElseIf TijdvakNaam = "4weken" Then
                    WerknemerWerktWekelijks = 48
                ElseIf TijdvakNaam = "halfjaar" Then
                    WerknemerWerktWekelijks = 156
                ElseIf TijdvakNaam = "jaar" Then
                    WerknemerWerktWekelijks = 624
                End If
                ' Hours are rounded half away from zero before the comparison, so 51.5 becomes 52
                ' and is not under 52, while 51.4 becomes 51 and is. AantVerlU must already hold
                ' set 1 for this employee and period.
                If Emp(58).Substring(26, 1) <> "1" AndAlso WerknemerWerktWekelijks <> 0 AndAlso
                    Math.Round(AantVerlU(1, wNemerNr, AangifteTijdvak), 0, MidpointRounding.AwayFromZero) < WerknemerWerktWekelijks Then WerknemerOntwijktAWfLaag = True
            End If
            Fase = 6333
            ' Plain And evaluates all three parts. Emp(40) therefore needs at least 2 characters
            ' and Emp(58) at least 24, or the exception ends the check with False.
            If Emp(40).Substring(0, 2) <> "83" And Not WerknemerOntwijktAWfLaag _
                And Emp(58).Substring(23, 1) <> "1" Then
                Dim BeideOntslgeGevonden As Boolean = False
                ' "00/00/0000" stands for no dismissal date; an unreadable date is skipped as
                ' well.
                If Emp(19) <> "00/00/0000" AndAlso IsDatum(Emp(19)) Then
                    Fase = 7334
                    Dim DezeDatum As Date = CDatum(Emp(14), "00/00/0000")
                    ' AddMonths keeps the day of the month where it can and otherwise uses the
                    ' month's last day. The test is strictly less than, so a dismissal on exactly
                    ' that date does not count as within two months.
                    DezeDatum = DezeDatum.AddMonths(2)
                    If CDatum(Emp(19), "00/00/0000") < DezeDatum Then
                        LL.Items.Add(wNemerNr.ToString & " In dienst: " & Emp(14) & " Ontslagen: " & Emp(19))
                        LL.SelectedIndex = LL.Items.Count - 1
                        BeideOntslgeGevonden = True
                    End If
                End If
                If BeideOntslgeGevonden Then gevonden = True
            End If

        Catch ex As Exception
            ErModule = "LA - frm2Log1 - OntslagenBinnen2M"
            ErPres()
        End Try
        Return gevonden
    End Function


End Class
