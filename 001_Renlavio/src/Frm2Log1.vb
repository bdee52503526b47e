' Gathers figures from the slip bookings of every selected employee into shared counter arrays,
' for the chosen period and year. Log1Actief drives the run on the first activation. It filters
' the employee index, clears the counters, adds reservation product codes and builds a DivCod code
' string per employee from master data. For each booking it calls TelGrondslagen, then Optellen,
' which ends by calling PensiAatjes. Afterwards it zeroes tiny per-employee amounts, sums all
' employees into index 0, truncates those totals and checks Emp(5). Nearly all state lives in
' variables not declared in this class (Emp, SL, EN, TN, EmpT, Oude, PA and the counters), so the
' helpers must run in this order with those set.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Public Class Frm2Log1

    ''' <summary>
    ''' Set on the first activation so the long gathering run in Log1Actief happens only once per
    ''' form instance; later activations only refresh the button states.
    ''' </summary>
    Dim Act1Gedaan As Boolean

    ''' <summary>
    ''' While AllTheWay is set the three buttons stay disabled, because Log1Actief moves on by
    ''' itself at the end; otherwise they are enabled again on each activation.
    ''' </summary>
    Private Sub FrmLog1_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated

        Try

            PB1.Visible = True
            ToolStripStatusLabel1.Visible = False

            If AllTheWay = True Then
                cmdOK.Enabled = False
                cmdX.Enabled = False
                Button1.Enabled = False
            Else
                cmdOK.Enabled = True
                cmdX.Enabled = True
                Button1.Enabled = True
            End If

            ' The flag is set before Log1Actief is called, so an activation raised during the run,
            ' such as after one of its message boxes closes, does not start the run a second time.
            If Not Act1Gedaan Then

                Act1Gedaan = True
                Log1Actief()

            End If

        Catch ex As Exception
            ErModule = "APGolp - FrmLog1 - Form_Activated"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' A form's KeyDown sees keys typed inside child controls only when KeyPreview is set on the
    ''' form. F1 and F2 both open helplink through the shell, and SuppressKeyPress keeps the key
    ''' from reaching the focused control.
    ''' </summary>
    Private Sub FrmLog1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Fase = 0
        ErBnaam = ""
        Try
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Process.Start(helplink)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "APGolp - FrmLog1 - Form_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the whole gathering pass. The Fase values written before each step are not read
    ''' anywhere in this class. Any exception ends the pass at that point and is reported through
    ''' ErModule and ErPres, so later totals are skipped and, when AllTheWay was set, cmdOK and cmdX
    ''' stay disabled.
    ''' </summary>
    Public Sub Log1Actief()
        Dim K As Integer
        Dim PcT As Integer
        Dim ew As Integer
        Dim q As Integer
        Dim EmpR As Integer
        Dim Tv As Integer
        Dim Per As Integer
        Dim Wn As Integer
        Dim Prod As Integer
        Dim Pos As Integer
        Dim NietMeenemen As Boolean
        Dim GeenSlips As Boolean
        Dim DatEindMnd As String
        Dim HeeftCijfers As Boolean
        Dim InDienstZonderSlips As Boolean
        Dim SoortCode As Integer
        Dim Kolom As Integer

        '-------------------------------------------------------------verzamelen cijfers uit alle slips
        Try
            ' ErIsEenVerz starts False and is raised whenever one of the J/N flags built for
            ' DivCod ends as J for an employee whose DezeEmpIsUitDienst is False. It is not
            ' lowered again during the pass. Pft counts the problem lines that PensiAatjes stores
            ' in PrFouten, so resetting it here starts that list afresh.
            ErIsEenVerz = False

            Pft = 0
            Fase = 2
            ' Oude is a shared scratch string reused throughout this class. Here it assembles the
            ' instruction text for label3 from three sentences separated by vbCr, and it is
            ' emptied afterwards.
            Oude = "Het maken van een pensioenaangifte bestaat uit verschillende stadia."
            Oude = Oude & vbCr
            Oude = Oude & "Eerst worden alle slips doorgelopen en geteld naar tijdvakken. Als dat klaar is klikt u op Volgende."
            Oude = Oude & vbCr
            Oude = Oude & "Kijk voor u VOLGENDE doet altijd eerst naar de regels met hoofdletters in het logboek."

            label3.Text = Oude

            Oude = ""

            Fase = 3
            ' LaTV holds a start date in column 0 and an end date in column 1 for each period
            ' index. Slip dates are later compared against these pairs.
            DatAanvTv = LaTV(AangifteTijdvak, 0)
            DatEindTv = LaTV(AangifteTijdvak, 1)

            ' With JaarCorr set, the log line names no dates; otherwise it shows the start and end
            ' of the chosen period.
            If JaarCorr Then
                LTe = "Gekozen tijdvak = Jaarcorrectie"
            Else
                LTe = "Gekozen tijdvak = " & LaTV(AangifteTijdvak, 0) & " tm " & LaTV(AangifteTijdvak, 1)
            End If


            Fase = 4
            LL.Items.Add(LTe)


            Fase = 6

            ' After LeesEmpDex fills EmpDex(1..EmpLaatste), each entry is cut to its first four
            ' characters, which later code converts to the number EN. For example, an entry
            ' starting 0012 becomes 0012 and gives EN 12.
            LeesEmpDex()

            For K = 1 To EmpLaatste
                EmpDex(K) = Strings.Left(EmpDex(K), 4)
            Next

            Fase = 611

            ' Empdex2 collects the employees that pass every exclusion test below. It has slots 0
            ' to 10000 and is filled from slot 1.
            Dim Empdex2(10000) As String

            Dim EmpDexLaatste As Integer = 0

            For K = 1 To EmpLaatste
                ' EmpNr must be set before LeesEmpStam, because the Emp fields read right after
                ' the call belong to this employee.
                EmpNr = EmpDex(K)

                LeesEmpStam()
                NietMeenemen = False

                ' A record is left out when character 12 of Emp(58) is 1 and Emp(2) or Emp(6) is
                ' blank. AndAlso skips the inner test when the flag is not 1, but the plain Or
                ' inside evaluates both Trim calls.
                If Mid(Emp(58), 12, 1) = "1" AndAlso (Trim(Emp(2)) = "" Or
                    Trim(Emp(6)) = "") Then

                    NietMeenemen = True
                End If

                ' The exclusion tests run in order and the first one that matches decides the
                ' logged reason: Emp(40) equal to 20, 21 or 22; then
                ' sociaalInformatie.nietMeenemenOlp equal to 1; then an Emp(45) starting with 633
                ' when BepaalOfBouwPensioen returns False; then CheckUitzonderenRENLAVIOAfbouw.
                ' Only a record that passes all of them is kept.
                If NietMeenemen Then
                    LL.Items.Add("Overgeslagen Anoniem " & EmpDex(K))
                Else

                    '-------------------------------------- Let op. Het is volgens mij niet toegestaan dat er bij de aktieve
                    '                                       werknemers uitzendkrachten in dienst zijn.
                    '                                       Let wel, dit geldt alleen voor RENLAVIO-gevallen.

                    If Val(Emp(40)) = 22 Or Val(Emp(40)) = 21 Or Val(Emp(40)) = 20 Then
                        LL.Items.Add("Overgeslagen Dienstverband " & EmpDex(K))
                    ElseIf sociaalInformatie.nietMeenemenOlp = 1 Then
                        LL.Items.Add("Handmatig uitgezonderd " & EmpDex(K))
                    ElseIf (Emp(45) & "   ").Substring(0, 3) = "633" And Not BepaalOfBouwPensioen() Then
                        ' Appending three spaces lets Substring(0, 3) run on an Emp(45) shorter
                        ' than three characters. For example, 63 becomes 63 plus a space, which
                        ' does not match 633.
                        LL.Items.Add("Uitzendkracht uitgezonderd " & EmpDex(K))
                    ElseIf CheckUitzonderenRENLAVIOAfbouw() Then

                        LL.Items.Add("Afbouw code beroep uitgezonderd " & EmpDex(K))
                    Else
                        ' Kept employees are packed into Empdex2 in their original order, so an
                        ' employee's position in the new index can be lower than in the old one.
                        EmpDexLaatste = EmpDexLaatste + 1
                        Empdex2(EmpDexLaatste) = EmpDex(K)
                    End If
                End If
            Next

            ' vervangen empdex door empdex2

            Fase = 614
            ' EmpDex is overwritten in place and EmpLaatste shrinks. From here on EmpT positions
            ' refer to the filtered list: PA is indexed by that position, while the other counters
            ' use the number EN.
            For K = 1 To EmpDexLaatste
                EmpDex(K) = Empdex2(K)
            Next

            EmpLaatste = EmpDexLaatste

            ' The three slots after the new last entry are blanked so that leftovers from the
            ' unfiltered list do not sit directly past EmpLaatste.
            EmpDex(EmpLaatste + 1) = ""
            EmpDex(EmpLaatste + 2) = ""
            EmpDex(EmpLaatste + 3) = ""
            ' dex is zonder de uitgezonderde mensen
            Fase = 620
            ' ReDim without Preserve discards the old contents and zeroes the arrays. PA's third
            ' dimension is sized to the filtered EmpLaatste, so this must come after the
            ' filtering. For example, 40 kept employees give PA(150, 6, 40, 12).
            ReDim PA(150, 6, EmpLaatste, 12)
            ReDim ddPa(150, 1, EmpLaatste, 12)

            Fase = 7

            ' WerkGeverSorteer(True) runs before the progress bar is set up. The maximum allows
            ' one step per employee in each of the two employee loops plus fixed steps, so 40
            ' employees give 98. Every increment is guarded because a Value above Maximum raises
            ' an exception.
            WerkGeverSorteer(True)
            PB1.Minimum = 0
            PB1.Maximum = EmpLaatste * 2 + 18
            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
                Me.Refresh()
            End If

            ' TellerNul must run before any booking is counted, because Optellen, TelGrondslagen
            ' and PensiAatjes only add to the counters and never reset them.
            Fase = 6002

            'zet teller op nul
            TellerNul()
            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
                Me.Refresh()
            End If

            Fase = 6010

            ' reserveringen uitlezen
            LeesReserveringen(WgNr)

            ' After LeesReserveringen(WgNr), column 25 of ResStam rows 1 to 9 is read. A trimmed
            ' value longer than four characters is appended to ProductCode unless it is already
            ' there, so two rows naming the same code add it once. Row 0 is not visited in this
            ' loop.
            For K = 1 To 9

                If Len(Trim(ResStam(K, 25))) > 4 Then

                    ' de genoemde productcode mag al voorkomen.

                    Fout = 0

                    ' Fout serves as a found flag here. The scan continues past a match, and Fout
                    ' simply stays 1.
                    For PcT = 1 To PCodelaatste
                        If ProductCode(PcT) = Trim(ResStam(K, 25)) Then
                            Fout = 1
                        End If
                    Next

                    ' PCodelaatste grows by one per new code. Product positions are fixed from
                    ' this point, and PA's first index refers to them.
                    If Fout = 0 Then
                        PCodelaatste = PCodelaatste + 1
                        ProductCode(PCodelaatste) = Trim(ResStam(K, 25))
                        LL.Items.Add("Uit Reserv: " & Trim(ResStam(K, 25)))
                    End If

                End If
            Next

            Fase = 6020
            Fase = 6030
            ' Second pass over the filtered employees. For each one, the slip file and master
            ' record are read, the DivCod string for period TN is built from master data, and then
            ' every booking in the slip file is counted into its own period.
            For EmpT = 1 To EmpLaatste
                If PB1.Value < PB1.Maximum Then
                    PB1.Value = PB1.Value + 1
                    Me.Refresh()
                End If

                Oude = "openslip"

                ' EN is the numeric employee number and indexes Did, DuitD, DivCod and the counter
                ' arrays, while EmpT remains the position in EmpDex. For example, the entry 0012
                ' gives EN 12.
                EmpNr = Strings.Left(EmpDex(EmpT), 4)
                EN = ConvertToInt32(EmpNr)

                ' lsf(1, 1) holding LEEG is taken to mean there are no slips. GeenSlips then skips
                ' the booking loop, and the employee is only logged.
                LeesSlipFile(WgNr, EmpNr)

                If lsf(1, 1) = "LEEG" Then
                    GeenSlips = True
                Else
                    GeenSlips = False
                End If

                ' The master record is read again because EmpNr has changed, and every lookup
                ' below relies on Emp for this employee.
                LeesEmpStam()

                Fase = 156

                ' Employees with an empty Emp(37) skip this check. Otherwise the trimmed Emp(37)
                ' and Emp(9) are joined, appended to SofIV and compared with every earlier entry.
                ' A repeat shows an error box, closes the form and ends the whole program with
                ' End, so no later step runs.
                If Trim(Emp(37)) <> "" Then
                    SofIVlaatste = SofIVlaatste + 1
                    SofIV(SofIVlaatste) = Trim(Emp(37)) & Trim(Emp(9))
                    For ew = 1 To SofIVlaatste - 1
                        If SofIV(ew) = SofIV(SofIVlaatste) Then
                            Oude = "Sofi en NumIV zijn niet uniek: Wn" & EmpDex(EmpT) & " - " & SofIV(SofIVlaatste)
                            Oude = Oude & vbCr
                            Oude = Oude & "Dit sofinummer met NumIV (tab Fiscaal) komt 2 keer voor en dat mag niet."
                            Oude = Oude & vbCr
                            Oude = Oude & "Ga naar menu Extra > Lijst Verjaardagen en print een lijst op volgorde van sofinummer."
                            Oude = Oude & vbCr
                            Oude = Oude & "Kijk daar welke werknemer dubbel voorkomt."
                            Oude = Oude & vbCr
                            Oude = Oude & vbCr
                            Oude = Oude & "Lukt dat niet: Noteer de fout en neem contact op met de helpdesk"
                            Oude = Oude & vbCr
                            Oude = Oude & "Het programma wordt beeindigd."
                            MessKop = "Uniciteitsprobleem"
                            MessBody = Oude
                            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Close()

                            End
                        End If
                    Next
                End If
                Fase = 167

                ' The age date is the end of the chosen period, or Emp(19) when that is a valid
                ' date falling earlier. If Emp(19) lies 20 days before the period end, DateDiff
                ' returns 20, which is above 0, so Emp(19) is used.
                DatEindMnd = LaTV(AangifteTijdvak, 1)

                If IsDatum(Emp(19)) Then
                    If DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(DatEindMnd, "00/00/0000")) > 0 Then
                        DatEindMnd = Emp(19)
                    End If
                End If

                Fase = 168

                ' Leeftijd and LftInMnd are both taken at that date. LftInMnd is compared with
                ' AowInMnts below, and when it reaches that value the J/N flags are forced to N.
                Leeftijd = LeeftijdEindMaand(Emp(10), DatEindMnd)

                Fase = 169

                LftInMnd = AgeInMnd(CDatum(Emp(10), "00/00/0000"), CDatum(DatEindMnd, "00/00/0000"))

                Fase = 170
                Fase = 173

                ' TN starts as the chosen period. The booking loop later moves it to each
                ' booking's own period.
                TN = AangifteTijdvak

                Fase = 60

                ' DivCod(1, EN, TN) is built as a string of short codes. It starts with J or N
                ' from Emp(60), followed by the code that LbTabZoeken leaves in Oude.
                If Val(Emp(60)) = 1 Then
                    Oude = "J"
                Else
                    Oude = "N"
                End If

                DivCod(1, EN, TN) = Oude
                'lbtab zoeken en toevoegen aan DivCod

                LbTabZoeken()

                ' LbTabZoeken returns its result through Oude, so nothing may reuse Oude between
                ' the call and this append. The code is three characters on every path, including
                ' the preset value used when it fails.
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

                'en de andere arrays propageren

                For q = 0 To TN - 1
                    ' Each partial code is copied into the earlier periods 0 to TN-1, so those
                    ' periods carry the same prefix; later periods are left untouched. With TN 3,
                    ' periods 0, 1 and 2 each get a copy.
                    DivCod(1, EN, q) = DivCod(1, EN, TN)
                Next

                Fase = 641

                ' An employee counts as out of service when the valid date Emp(19) lies before the
                ' period start, or the valid date Emp(14) lies after the period end. For example,
                ' an Emp(14) ten days after the end gives DateDiff -10, which is below 0. The
                ' second test runs only if the first did not hit.
                DezeEmpIsUitDienst = False

                If IsDatum(Emp(19)) Then
                    If DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(LaTV(AangifteTijdvak, 0), "00/00/0000")) > 0 Then
                        DezeEmpIsUitDienst = True
                    End If
                End If

                Fase = 642

                If Not DezeEmpIsUitDienst Then
                    If IsDatum(Emp(14)) Then
                        If DateDiff("d", CDatum(Emp(14), "00/00/0000"), CDatum(LaTV(AangifteTijdvak, 1), "00/00/0000")) < 0 Then
                            DezeEmpIsUitDienst = True
                        End If
                    End If
                End If

                Fase = 6062

                Dim Af As Integer = 0
                Dim teUsz As Boolean = True

                ' Scans the 30 WG slots, which start at index 50 and lie 30 apart, for the marker
                ' WNSWAOBASIS* at EmpR+2. The slot number is (EmpR-20)/30, so EmpR 50 gives slot 1
                ' and 920 gives slot 30. The first marked slot whose EmpR+1 is not N ends the scan
                ' with teUsz True. If every marked slot has N, teUsz is False and Af holds the
                ' last of them.
                For EmpR = 50 To 920 Step 30

                    If WG(EmpR + 2) = "WNSWAOBASIS*" Then
                        Af = ConvertToInt32((EmpR - 20) / 30)
                        If WG(EmpR + 1) = "N" Then
                            teUsz = False
                        Else
                            teUsz = True
                            Exit For
                        End If
                    End If
                Next

                ' The flag is J only when the slot is active and character Af of Emp(94) is 1.
                ' With no marked slot, Af stays 0 and the flag stays N. Reaching AowInMnts, or
                ' Emp(70) equal to 17, then forces N.
                Oude = "N"

                If teUsz And Af > 0 Then
                    If Mid(Emp(94), Af, 1) = "1" Then
                        Oude = "J"
                    End If
                End If

                If LftInMnd >= AowInMnts Then Oude = "N"

                If Oude = "J" And Val(Emp(70)) = 17 Then
                    Oude = "N"
                End If

                ' ErIsEenVerz is raised only for employees still in service, as decided above from
                ' Emp(19) and Emp(14) against the period bounds.
                If Oude = "J" And Not DezeEmpIsUitDienst Then
                    ErIsEenVerz = True
                End If

                DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

                'en de andere arrays propageren

                For q = 0 To TN - 1
                    DivCod(1, EN, q) = DivCod(1, EN, TN)
                Next


                Fase = 70

                Af = 0
                teUsz = True

                ' Same slot scan and rules as above, now for the WNSWE* marker. Af and teUsz are
                ' reset first so the previous scan's result cannot carry over.
                For EmpR = 50 To 920 Step 30

                    If WG(EmpR + 2) = "WNSWE*" Then
                        Af = ConvertToInt32((EmpR - 20) / 30)
                        If WG(EmpR + 1) = "N" Then
                            teUsz = False
                        Else
                            teUsz = True
                            Exit For
                        End If
                    End If
                Next

                Oude = "N"

                If teUsz And Af > 0 Then
                    If Mid(Emp(94), Af, 1) = "1" Then
                        Oude = "J"
                    End If
                End If

                If LftInMnd >= AowInMnts Then Oude = "N"

                If Oude = "J" And Val(Emp(70)) = 17 Then
                    Oude = "N"
                End If


                If Oude = "J" And Not DezeEmpIsUitDienst Then
                    ErIsEenVerz = True
                End If

                DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

                'en de andere arrays propageren

                For q = 0 To TN - 1
                    DivCod(1, EN, q) = DivCod(1, EN, TN)
                Next


                Fase = 72
                Oude = "N"
                ' The third flag comes straight from character 5 of Emp(58), and the same age,
                ' Emp(70) and in-service rules follow.
                If Mid(Emp(58), 5, 1) = "1" Then Oude = "J"
                If LftInMnd >= AowInMnts Then Oude = "N"

                If Oude = "J" And Val(Emp(70)) = 17 Then
                    Oude = "N"
                End If

                If Oude = "J" And Not DezeEmpIsUitDienst Then
                    ErIsEenVerz = True
                End If

                DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

                'en de andere arrays propageren

                For q = 0 To TN - 1
                    DivCod(1, EN, q) = DivCod(1, EN, TN)
                Next

                Fase = 74
                Af = 0
                ' For WNSZVW* there is no early exit: every marked slot with J overwrites Af, so
                ' the last such slot wins. For example, slots 4 and 9 both marked J give Af 9.
                For EmpR = 50 To 920 Step 30

                    If WG(EmpR + 2) = "WNSZVW*" And WG(EmpR + 1) = "J" Then
                        Af = ConvertToInt32((EmpR - 20) / 30)
                    End If
                Next

                Oude = "N"
                Oude2 = "N"

                If Af > 0 Then
                    If Mid(Emp(94), Af, 1) = "1" Then
                        Oude = "J"
                    End If
                End If


                ' Oude2 becomes K when that slot is set in Emp(94), and A otherwise. Emp(72) or
                ' Emp(78) equal to 1 replaces it with H; failing that, Emp(76) or Emp(79) equal to
                ' 1 replaces it with G. When several are 1, the order of the ElseIf chain decides.
                If Oude = "J" Then
                    Oude2 = "K"
                Else
                    Oude2 = "A"
                End If

                If Val(Emp(72)) = 1 Then
                    Oude2 = "H"
                ElseIf Val(Emp(78)) = 1 Then
                    Oude2 = "H"
                ElseIf Val(Emp(76)) = 1 Then
                    Oude2 = "G"
                ElseIf Val(Emp(79)) = 1 Then
                    Oude2 = "G"
                End If


                Fase = 75

                Af = 0
                ' Same last-wins scan, now for the WNSZVWV* marker.
                For EmpR = 50 To 920 Step 30

                    If WG(EmpR + 2) = "WNSZVWV*" AndAlso WG(EmpR + 1) = "J" Then
                        Af = ConvertToInt32((EmpR - 20) / 30)
                    End If
                Next

                Oude = "N"
                If Af > 0 Then
                    If Mid(Emp(94), Af, 1) = "1" Then
                        Oude = "J"
                    End If
                End If

                ' With the WNSZVWV* slot set, A becomes M, K becomes N, and H or G become M.
                ' Without it, the Oude2 letter is kept. For example, Oude2 K with WNSZVWV* set
                ' gives N.
                If Oude = "J" Then
                    '29-10-2018
                    If Oude2 = "A" Then
                        Oude = "M"
                    ElseIf Oude2 = "K" Then
                        Oude = "N"
                    Else
                        Oude = "M"
                    End If
                Else
                    Oude = Oude2
                End If
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

                ' sociaalInformatie.codeLagerLoon values 1, 2 and 3 map to B, O and Z. Any other
                ' value, 0 included, gives a dash, so this position always holds one character.
                If sociaalInformatie.codeLagerLoon = 1 Then
                    Oude = "B"
                ElseIf sociaalInformatie.codeLagerLoon = 2 Then
                    Oude = "O"
                ElseIf sociaalInformatie.codeLagerLoon = 3 Then
                    Oude = "Z"
                Else
                    Oude = "-"
                End If
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

                ' Only an exact N in Emp(67) gives N; an empty value gives J.
                If Emp(67) = "N" Then
                    Oude = "N"
                Else
                    Oude = "J"
                End If
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

                ' The master-data code ends up 15 characters long: 1 from Emp(60), 3 from
                ' LbTabZoeken, six single flags, these four fixed N characters and the final
                ' Emp(69) flag.
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & "NNNN"

                If Val(Emp(69)) = 1 Then
                    Oude = "J"
                Else
                    Oude = "N"
                End If
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

                'en de andere arrays propageren

                For q = 0 To TN - 1
                    DivCod(1, EN, q) = DivCod(1, EN, TN)
                Next

                ' Did and DuitD keep Emp(14) and Emp(19) for period TN when they are valid dates.
                ' The bookings below may replace Did with the slip's own date.
                If IsDatum(Emp(14)) Then
                    Did(EN, TN) = Emp(14)
                End If

                If IsDatum(Emp(19)) Then
                    DuitD(EN, TN) = Emp(19)
                End If

                ' Bookings are read by number from 1 upward until SL(1, 1) holds LEEG after
                ' LeesBoeking. Each booking is checked, placed in its period and counted.
                If Not GeenSlips Then
                    Fase = 6053
                    Dim BoekingNr As Integer = 0
                    BoeknEind = False
                    Do While Not BoeknEind
                        BoekingNr = BoekingNr + 1
                        Fase = 6054
                        LeesBoeking(BoekingNr)
                        If SL(1, 1) = "LEEG" Then
                            BoeknEind = True
                        Else
                            ' A booking whose SL(18, 2) differs from Emp(10) stops the whole
                            ' program with End after an error box, so partly gathered totals are
                            ' never passed on.
                            If Emp(10) <> SL(18, 2) Then
                                Oude = "Geboortedatum bij Werknemer is ongelijk aan die in boeking. Wn:" & EmpDex(EmpT)
                                Oude = Oude & vbCr
                                Oude = Oude & "U dient de boeking overnieuw te doen."
                                Oude = Oude & vbCr
                                Oude = Oude & "Het programma wordt beeindigd."
                                MessKop = "Geboortedatum ongelijk"
                                MessBody = Oude
                                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Me.Close()

                                End
                            End If

                            Fase = 6056
                            ' tijdvak van de boeking bepalen
                            For Tv = 0 To 12
                                If Strings.Right(SL(1, 3), 4) <> Jaar Then
                                    MessKop = "Verkeerde jaar"
                                    MessBody = "Slips van werknemer " & CStr(EN) & " zijn niet van dit boekjaar. Aangifte wordt beeindigd."
                                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)

                                    End
                                End If

                                ' The booking falls in period Tv when its date SL(1, 3) lies on or
                                ' after LaTV(Tv, 0) and on or before LaTV(Tv, 1), both ends
                                ' inclusive. The first match among 0..12 sets TN. If none matches,
                                ' TN keeps its earlier value: the chosen period or the previous
                                ' booking's period.
                                Dim VerschilAanv As Double = DateDiff("d", CDatum(LaTV(Tv, 0), "00/00/0000"), CDatum(SL(1, 3), "00/00/0000"))
                                Dim VerschilEind As Double = DateDiff("d", CDatum(SL(1, 3), "00/00/0000"), CDatum(LaTV(Tv, 1), "00/00/0000"))

                                If VerschilAanv >= 0 And VerschilEind >= 0 Then
                                    TN = Tv
                                    Exit For
                                End If
                            Next

                            Fase = 6057
                            ' Leeftijd is overwritten for each booking from SL(4, 3).
                            Leeftijd = ConvertToInt32(SL(4, 3))

                            ' Did takes the slip's SL(10, 1) when it is a valid date and falls
                            ' back to Emp(14) otherwise. DuitD is filled from Emp(19) only when it
                            ' is still empty or invalid for that period.
                            Did(EN, TN) = SL(10, 1)
                            If Not IsDatum(Did(EN, TN)) Then
                                Did(EN, TN) = Emp(14)
                            End If

                            If Not IsDatum(DuitD(EN, TN)) Then
                                DuitD(EN, TN) = Emp(19)
                            End If

                            Fase = 5672
                            ' For VAD slips, SL(5, 4) is scaled by 100/90 and rounded to two
                            ' decimals before counting, so Optellen and PensiAatjes both see the
                            ' scaled value. For example, 36 becomes 40 and 7.5 becomes 8.33.
                            If SL(10, 10) = "VAD" Then
                                SL(5, 4) = AfrondXDec(Val(SL(5, 4)) * 100 / 90, 2).ToString()
                            End If

                            Fase = 6058
                            ' TelGrondslagen must run with TN already set to the booking's period,
                            ' and Optellen after it. Optellen rebuilds DivCod for TN from the slip
                            ' and then calls PensiAatjes.
                            TelGrondslagen()

                            Fase = 6059
                            Optellen()
                        End If
                    Loop
                Else
                    LTe = EmpDex(EmpT) & " Geen slips"
                    LL.Items.Add(LTe)
                End If

                LL.SelectedIndex = LL.Items.Count - 1

            Next  '  volgende werknemer lezen

            Me.Refresh()

            Fase = 210
            Fase = 212
            Fase = 213

            ' kleine afrondingsverschillen op nul zetten
            For Per = 0 To 12
                ' This runs per employee, before the totals below are formed. An absolute value
                ' under 0.03 counts as zero, so -0.02 becomes 0 while 0.03 is kept.
                For Wn = 1 To 9999
                    If Math.Abs(BijdrZvw(1, Wn, Per)) < 0.03 Then
                        BijdrZvw(1, Wn, Per) = 0
                    End If
                    If Math.Abs(WghZvw(1, Wn, Per)) < 0.03 Then
                        WghZvw(1, Wn, Per) = 0
                    End If
                    If Math.Abs(Reisk(1, Wn, Per)) < 0.03 Then
                        Reisk(1, Wn, Per) = 0
                    End If
                Next
            Next

            Fase = 214
            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
                Me.Refresh()
            End If

            Fase = 216
            LL.Items.Add("Totalen tellen")
            LL.SelectedIndex = LL.Items.Count - 1

            ' totalen in werknemer 0
            For Per = 0 To 12
                ' Index 0 of the employee dimension holds the total. All slots 1..9999 are added
                ' to it regardless of EmpLaatste; slots without bookings add 0 because TellerNul
                ' zeroed them. Slot 0 is added to rather than reset, so it relies on TellerNul
                ' having cleared it as well.
                For Wn = 1 To 9999
                    LnLbPh(1, 0, Per) = LnLbPh(1, 0, Per) + LnLbPh(1, Wn, Per)
                    LnSV(1, 0, Per) = LnSV(1, 0, Per) + LnSV(1, Wn, Per)
                    LnTabBB(1, 0, Per) = LnTabBB(1, 0, Per) + LnTabBB(1, Wn, Per)
                    VakBsl(1, 0, Per) = VakBsl(1, 0, Per) + VakBsl(1, Wn, Per)
                    OpgRchtVakbsl(1, 0, Per) = OpgRchtVakbsl(1, 0, Per) + OpgRchtVakbsl(1, Wn, Per)
                    ExtrSal(1, 0, Per) = ExtrSal(1, 0, Per) + ExtrSal(1, Wn, Per)
                    ORT(1, 0, Per) = ORT(1, 0, Per) + ORT(1, Wn, Per)
                    VerstrAanv(1, 0, Per) = VerstrAanv(1, 0, Per) + VerstrAanv(1, Wn, Per)
                    OpgRchtExtrSal(1, 0, Per) = OpgRchtExtrSal(1, 0, Per) + OpgRchtExtrSal(1, Wn, Per)
                    LnInGld(1, 0, Per) = LnInGld(1, 0, Per) + LnInGld(1, Wn, Per)
                    WrdLn(1, 0, Per) = WrdLn(1, 0, Per) + WrdLn(1, Wn, Per)
                    LnOwrk(1, 0, Per) = LnOwrk(1, 0, Per) + LnOwrk(1, Wn, Per)
                    IngLbPh(1, 0, Per) = IngLbPh(1, 0, Per) + IngLbPh(1, Wn, Per)
                    GrPMA(1, 0, Per) = GrPMA(1, 0, Per) + GrPMA(1, Wn, Per)
                    BijdrZvw(1, 0, Per) = BijdrZvw(1, 0, Per) + BijdrZvw(1, Wn, Per)
                    GrBijdrZvw(1, 0, Per) = GrBijdrZvw(1, 0, Per) + GrBijdrZvw(1, Wn, Per)
                    WghZvw(1, 0, Per) = WghZvw(1, 0, Per) + WghZvw(1, Wn, Per)
                    LvLpReg(1, 0, Per) = LvLpReg(1, 0, Per) + LvLpReg(1, Wn, Per)
                    LvLpRegToeg(1, 0, Per) = LvLpRegToeg(1, 0, Per) + LvLpRegToeg(1, Wn, Per)
                    PrGebrAut(1, 0, Per) = PrGebrAut(1, 0, Per) + PrGebrAut(1, Wn, Per)
                    WrknBijdrAut(1, 0, Per) = WrknBijdrAut(1, 0, Per) + WrknBijdrAut(1, Wn, Per)
                    Reisk(1, 0, Per) = Reisk(1, 0, Per) + Reisk(1, Wn, Per)
                    VerrArbKrt(1, 0, Per) = VerrArbKrt(1, 0, Per) + VerrArbKrt(1, Wn, Per)
                    AantSV(1, 0, Per) = AantSV(1, 0, Per) + AantSV(1, Wn, Per)
                    AantVerlU(1, 0, Per) = AantVerlU(1, 0, Per) + AantVerlU(1, Wn, Per)
                Next
            Next

            Fase = 218
            Oude = ""

            ' pensioenbedragen per productcode optellen
            For Tv = 0 To AangifteTijdvak
                ' PA totals go into employee position 0, for periods 0..AangifteTijdvak and every
                ' known product. Slots 1 and 2 are summed as they are; slot 3 is summed after each
                ' employee's value is rounded to two decimals.
                For Prod = 1 To PCodelaatste
                    If Prod = 27 Then
                        Fase = 234
                    End If
                    For Wn = 1 To EmpLaatste
                        PA(Prod, 1, 0, Tv) += PA(Prod, 1, Wn, Tv)
                        PA(Prod, 2, 0, Tv) += PA(Prod, 2, Wn, Tv)
                        PA(Prod, 3, 0, Tv) += AfrondXDec(PA(Prod, 3, Wn, Tv), 2)
                        If PA(Prod, 3, Wn, Tv) <> AfrondXDec(PA(Prod, 3, Wn, Tv), 2) Then
                            Fase = 123
                        End If
                    Next
                Next
            Next

            Fase = 220
            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
            End If

            Fase = 256
            ' The totals in index 0 are cut to whole units with Int, which rounds toward minus
            ' infinity. For example, 1234.99 becomes 1234 and -5.20 becomes -6.
            For Per = 0 To 12
                LnLbPh(1, 0, Per) = Int(LnLbPh(1, 0, Per))
                LnLbPh(1, 0, Per) = Int(LnLbPh(1, 0, Per))
                LnSV(1, 0, Per) = Int(LnSV(1, 0, Per))
                LnTabBB(1, 0, Per) = Int(LnTabBB(1, 0, Per))
                VakBsl(1, 0, Per) = Int(VakBsl(1, 0, Per))
                OpgRchtVakbsl(1, 0, Per) = Int(OpgRchtVakbsl(1, 0, Per))
                ExtrSal(1, 0, Per) = Int(ExtrSal(1, 0, Per))
                ORT(1, 0, Per) = Int(ORT(1, 0, Per))
                VerstrAanv(1, 0, Per) = Int(VerstrAanv(1, 0, Per))
                OpgRchtExtrSal(1, 0, Per) = Int(OpgRchtExtrSal(1, 0, Per))
                LnInGld(1, 0, Per) = Int(LnInGld(1, 0, Per))
                WrdLn(1, 0, Per) = Int(WrdLn(1, 0, Per))
                LnOwrk(1, 0, Per) = Int(LnOwrk(1, 0, Per))
                IngLbPh(1, 0, Per) = Int(IngLbPh(1, 0, Per))
                BijdrZvw(1, 0, Per) = Int(BijdrZvw(1, 0, Per))
                GrBijdrZvw(1, 0, Per) = Int(GrBijdrZvw(1, 0, Per))
                WghZvw(1, 0, Per) = Int(WghZvw(1, 0, Per))
                LvLpReg(1, 0, Per) = Int(LvLpReg(1, 0, Per))
                LvLpRegToeg(1, 0, Per) = Int(LvLpRegToeg(1, 0, Per))
                PrGebrAut(1, 0, Per) = Int(PrGebrAut(1, 0, Per))
                WrknBijdrAut(1, 0, Per) = Int(WrknBijdrAut(1, 0, Per))
                Reisk(1, 0, Per) = Int(Reisk(1, 0, Per))
                VerrArbKrt(1, 0, Per) = Int(VerrArbKrt(1, 0, Per))
                AantSV(1, 0, Per) = Int(AantSV(1, 0, Per))
                AantVerlU(1, 0, Per) = Int(AantVerlU(1, 0, Per))
            Next

            ' GrPMA totals keep their decimals; only an absolute value under 0.05 is set to 0.
            For Per = 0 To 12
                If Math.Abs(GrPMA(1, 0, Per)) < 0.05 Then
                    GrPMA(1, 0, Per) = 0
                End If
            Next

            Fase = 260
            XEmpsMetCijfers = 0

            Fase = 262
            ' Third pass over the filtered employees, now using the finished counters. It checks
            ' Emp(5), fills SofiDex and marks in Pri1 which employees have figures for the chosen
            ' period.
            For EmpT = 1 To EmpLaatste
                EmpNr = Strings.Left(EmpDex(EmpT), 4)
                EN = ConvertToInt32(EmpNr)

                Fase = 300
                LTe = "Werknemer " & EmpDex(EmpT)
                If PB1.Value < PB1.Maximum Then
                    PB1.Value = PB1.Value + 1
                    Me.Refresh()
                End If

                Fase = 302
                LeesEmpStam()

                Fase = 3021
                ' postcode zonder spaties
                Oude2 = ""
                ' All spaces are removed from Emp(5); then seven spaces are appended and the first
                ' six characters kept, so the result always has exactly six characters. For
                ' example, 1234 ab becomes 1234ab, and 123 becomes 123 followed by three spaces.
                For Pos = 1 To Len(Emp(5))
                    If Mid(Emp(5), Pos, 1) <> " " Then
                        Oude2 = Oude2 & Mid(Emp(5), Pos, 1)
                    End If
                Next
                Oude2 = Oude2 & "       "
                Oude2 = Strings.Left(Oude2, 6)
                Pos = Len(Oude2)

                Fout = 0
                ' This check applies only when Emp(7) begins with NL. Characters 1 to 4 must be
                ' digits (codes 48 to 57), characters 5 and 6 must be letters after upper-casing
                ' (65 to 90), and the first character must not be 0. For example, 1234ab passes,
                ' while 0123AB and 12345A fail.
                If Strings.Left(Emp(7), 2) = "NL" Then
                    Fase = 3022
                    Fout = 0
                    For Pos = 1 To 4
                        If Not (Asc(Mid(Oude2, Pos, 1)) >= 48 And Asc(Mid(Oude2, Pos, 1)) <= 57) Then
                            Fout = 1
                        End If
                    Next

                    Fase = 3025
                    Pos = Len(Oude2)
                    For Pos = 5 To 6
                        If Not (Asc(UCase(Mid(Oude2, Pos, 1))) >= 65 And Asc(UCase(Mid(Oude2, Pos, 1))) <= 90) Then
                            Fout = 1
                        End If
                    Next

                    If Strings.Left(Oude2, 1) = "0" Then
                        Fout = 1
                    End If
                End If

                Fase = 303
                ' A failed check is ignored when character 12 of Emp(58) is 1. Otherwise it logs
                ' an uppercase line, sets L1Fataal and clears AllTheWay, so the automatic advance
                ' at the end does not happen.
                If Fout = 1 AndAlso Mid(Emp(58), 12, 1) <> "1" Then
                    LTe = "POSTCODE FOUT. BESTAND WORDT AFGEKEURD. Werknemer " & EmpDex(EmpT) & " - " & Emp(5)
                    LL.Items.Add(LTe)
                    L1Fataal = True
                    AllTheWay = False
                End If

                Fase = 304
                ' SofiDex(EN) joins Emp(9), passed through PuntenWeg, with a space, the letter E
                ' and the EmpDex entry.
                SofiDex(EN) = PuntenWeg(Emp(9)) & " E" & EmpDex(EmpT)
                Oude = PuntenWeg(Emp(9)) & " E" & EmpDex(EmpT)

                ' An employee has figures when LnLbPh, LnSV or Reisk for the chosen period is
                ' nonzero. Such employees are counted in XEmpsMetCijfers and flagged in Pri1(EN).
                HeeftCijfers = False
                If LnLbPh(1, EN, AangifteTijdvak) <> 0 Then
                    HeeftCijfers = True
                End If
                If LnSV(1, EN, AangifteTijdvak) <> 0 Then
                    HeeftCijfers = True
                End If
                If Reisk(1, EN, AangifteTijdvak) <> 0 Then
                    HeeftCijfers = True
                End If

                Fase = 8100
                If HeeftCijfers Then
                    XEmpsMetCijfers = XEmpsMetCijfers + 1
                    Pri1(EN) = True
                ElseIf InDienstZonderSlips Then
                    LTe = EmpDex(EmpT) & "GEEN slips wel in dienst dus mee aangeven."
                    LL.Items.Add(LTe)
                    XEmpsMetCijfers = XEmpsMetCijfers + 1
                    Pri1(EN) = True
                End If

                Fase = 68
                SoortCode = ConvertToInt32(Emp(42))
                Kolom = 0
                If SoortCode = 0 Then Kolom = 0
                If SoortCode = 1 Then Kolom = 1
                If SoortCode = 2 Then Kolom = 3
                If SoortCode = 3 Then Kolom = 4
                If SoortCode = 4 Then Kolom = 5
                If SoortCode = 5 Then Kolom = 6
                If SoortCode = 6 Then Kolom = 17
                If SoortCode = 7 Then Kolom = 18
                If SoortCode = 8 Then Kolom = 19
                If SoortCode = 9 Then Kolom = 38
                If SoortCode = 10 Then Kolom = 40
                If SoortCode = 11 Then Kolom = 41
                If SoortCode = 12 Then Kolom = 43

                Oude = ""
                LL.SelectedIndex = LL.Items.Count - 1
            Next

            Fase = 400
            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
                Me.Refresh()
            End If

            Fout = 0

            Fase = 402
            ' TotTeBet for each period 0..AangifteTijdvak is the sum of the whole-unit totals of
            ' IngLbPh, BijdrZvw and WghZvw in index 0. For example, 1500, 320 and 410 give 2230.
            For Per = 0 To AangifteTijdvak
                TotTeBet(1, Per) = Int(IngLbPh(1, 0, Per))
                Fase = 403
                Fase = 408
                TotTeBet(1, Per) = TotTeBet(1, Per) + Int(BijdrZvw(1, 0, Per))
                TotTeBet(1, Per) = TotTeBet(1, Per) + Int(WghZvw(1, 0, Per))
                Fase = 409
            Next

            Fase = 4091
            If Fout = 1 And Not JopBel Then
                LTe = "Premie UFO gevonden. Premie Awf en Wgf worden niet aangegeven. "
                MessageBox.Show(LTe)
                LL.Items.Add(LTe)
                Me.Refresh()
            End If

            Fase = 410
            ' PB1 is forced to its maximum in case fewer steps ran than were planned.
            PB1.Value = PB1.Maximum
            LTe = "Klaar. Klik op volgende. "
            LL.Items.Add(LTe)
            LL.SelectedIndex = LL.Items.Count - 1
            Me.Refresh()

            Fase = 420
            ' Only cmdOK and cmdX are enabled here; Button1 keeps the state it got on activation.
            cmdOK.Enabled = True
            cmdX.Enabled = True

            ' With AllTheWay still set, the OK handler runs directly: it shows Frm3Log2 and closes
            ' this form without user action. A failed Emp(5) check earlier clears AllTheWay and
            ' prevents this.
            If AllTheWay Then
                cmdOK_Click(Me, Nothing)
            End If

            ' With JopBel set, the run goes on to Frm4Afzender instead of waiting for the user.
            If JopBel Then
                Frm4Afzender.Show()
                Me.Close()
            End If

        Catch ex As Exception

            ErModule = "APGolp - FrmLog1 - SubLog1Actief"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Moves on to Frm3Log2, which is shown after the counters here have been gathered. Log1Actief
    ''' also calls this handler directly, passing Nothing as the event arguments, which the handler
    ''' does not read.
    ''' </summary>
    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click

        Try

            Frm3Log2.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "APGolp - FrmLog1 - CmdOK click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Leaves a three-character code in Oude, built in Oude2 from the master record Emp, and sets
    ''' Byzertje to tell whether one of the fixed special codes was chosen. The ElseIf order
    ''' matters: Emp(72) and Emp(78) come first, then Emp(75), Emp(76), Emp(79), then the Emp(71)
    ''' values, then characters 12 and 15 of Emp(58), and finally Emp(56).
    ''' </summary>
    Sub LbTabZoeken()
        Try
            ' Oude is preset so that an exception inside still leaves a three-character value for
            ' the caller to append.
            Oude = "999"
            Fase = 41

            Byzertje = True
            If Val(Emp(72)) = 1 Then
                Oude2 = "220"
            ElseIf Val(Emp(78)) = 1 Then 'Dan tabel 220
                Oude2 = "220"
            ElseIf Val(Emp(75)) = 1 Then
                Oude2 = "210"
            ElseIf Val(Emp(76)) = 1 Then
                Oude2 = "221"
            ElseIf Val(Emp(79)) = 1 Then
                Oude2 = "221"


            ElseIf Emp(71) = "6" Then
                Oude2 = "226"
            ElseIf Emp(71) = "5" Then
                Oude2 = "228"


            ElseIf Emp(71) = "9" Then
                Oude2 = "227"


            ElseIf Emp(71) = "12" Then
                Oude2 = "226"

            ElseIf Emp(71) = "11" Then
                Oude2 = "227"
            ElseIf Mid(Emp(58), 12, 1) = "1" Then
                Oude2 = "940"
            ElseIf Mid(Emp(58), 15, 1) = "1" Then
                Oude2 = "950"
            ElseIf Val(Emp(56)) = 2 Then
                Oude2 = "999"
            Else
                ' In the ordinary case the code is built from three digits. The first comes from
                ' Emp(71): 1 or 7 give 3, 2 or 8 give 5, 3 gives 6, 4 or 10 give 7, and anything
                ' else gives 0. The second is 1 when Emp(68) is 0 and 2 otherwise.
                Byzertje = False
                If Emp(71) = "1" Or Emp(71) = "7" Then
                    Oude2 = "3"
                ElseIf Emp(71) = "2" Or Emp(71) = "8" Then
                    Oude2 = "5"
                ElseIf Emp(71) = "3" Then
                    Oude2 = "6"
                ElseIf Emp(71) = "10" Or Emp(71) = "4" Then
                    Oude2 = "7"
                Else
                    Oude2 = "0"
                End If

                If (Val(Emp(68)) = 0) Then Oude2 = Oude2 & "1" Else Oude2 = Oude2 & "2"

                ' The third digit comes from Emp(90) values 1 to 4, which give 3, 4, 1 and 5.
                ' Failing those, Emp(77) equal to 1 gives 1 and anything else gives 2. For
                ' example, Emp(71) 2, Emp(68) 0 and Emp(90) 2 produce 514.
                If Val(Emp(90)) = 1 Then
                    Oude = "3"
                ElseIf Val(Emp(90)) = 2 Then
                    Oude = "4"
                ElseIf Val(Emp(90)) = 3 Then
                    Oude = "1"
                ElseIf Val(Emp(90)) = 4 Then
                    Oude = "5"


                ElseIf Val(Emp(77)) = 1 Then
                    Oude = "1"
                Else
                    Oude = "2"
                End If
                Oude2 = Oude2 & Oude
            End If

            ' The result is returned through the shared Oude, which the caller appends to DivCod
            ' right after the call.
            Oude = Oude2

        Catch ex As Exception
            ErModule = "APGolp - FrmLog1 - SubLbTabZoeken"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Zeroes the counter arrays for both first-index layers 0 and 1, employee slots 0 to 9999 and
    ''' periods 0 to 12. It also clears the three Intrek tables (rows 0 to 13, columns 0 to 100)
    ''' with their counters and the hour arrays. PA is cleared for products 0 to 150, employees up
    ''' to EmpLaatste, periods up to AangifteTijdvak and slots 1 to 3.
    ''' </summary>
    Sub TellerNul()
        Dim q As Integer
        Dim EmpR As Integer
        Dim tellerN As Integer
        Dim tellerEmpR As Integer
        Dim Prod As Integer
        Dim Wn As Integer
        Dim Per As Integer
        Try
            Fase = 4

            For q = 0 To 1
                For EmpR = 0 To 9999
                    For tellerN = 0 To 12

                        LnLbPh(q, EmpR, tellerN) = 0
                        LnSV(q, EmpR, tellerN) = 0
                        LnTabBB(q, EmpR, tellerN) = 0
                        VakBsl(q, EmpR, tellerN) = 0
                        OpgRchtVakbsl(q, EmpR, tellerN) = 0
                        ExtrSal(q, EmpR, tellerN) = 0
                        ORT(q, EmpR, tellerN) = 0
                        VerstrAanv(q, EmpR, tellerN) = 0
                        OpgRchtExtrSal(q, EmpR, tellerN) = 0
                        LnInGld(q, EmpR, tellerN) = 0
                        WrdLn(q, EmpR, tellerN) = 0
                        LnOwrk(q, EmpR, tellerN) = 0
                        IngLbPh(q, EmpR, tellerN) = 0
                        GrPMA(q, EmpR, tellerN) = 0
                        BijdrZvw(q, EmpR, tellerN) = 0
                        GrBijdrZvw(q, EmpR, tellerN) = 0
                        WghZvw(q, EmpR, tellerN) = 0
                        LvLpReg(q, EmpR, tellerN) = 0
                        LvLpRegToeg(q, EmpR, tellerN) = 0
                        PrGebrAut(q, EmpR, tellerN) = 0
                        Reisk(q, EmpR, tellerN) = 0
                        VerrArbKrt(q, EmpR, tellerN) = 0
                        AantSV(q, EmpR, tellerN) = 0
                        AantVerlU(q, EmpR, tellerN) = 0
                    Next

                Next
            Next

            Fase = 6

            For tellerEmpR = 0 To 13
                For tellerN = 0 To 100
                    IntrekP(tellerEmpR, tellerN) = ""
                    IntrekS(tellerEmpR, tellerN) = ""
                    IntrekN(tellerEmpR, tellerN) = ""
                Next
                IntrekTeller(tellerEmpR) = 0
            Next

            Fase = 7

            For EmpR = 0 To 9999
                For tellerN = 0 To 12
                    UrenInclOU(EmpR, tellerN) = 0
                    UrenExclOU(EmpR, tellerN) = 0

                    GewerkteUren(EmpR, tellerN) = 0

                Next

            Next

            Fase = 8

            For Prod = 0 To 150
                For Wn = 0 To EmpLaatste
                    For Per = 0 To AangifteTijdvak

                        PA(Prod, 1, Wn, Per) = 0
                        PA(Prod, 2, Wn, Per) = 0
                        PA(Prod, 3, Wn, Per) = 0
                    Next
                Next
            Next
        Catch ex As Exception
            ErModule = "APGolp - FrmLog1 - SubTellerNul"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds one booking, held in SL, to the counters of employee EN for period TN. It then rebuilds
    ''' DivCod(1, EN, TN) from slip fields and calls PensiAatjes. The slip rows from 20 onward are
    ''' scanned once per counter. Rows coded 100 to 199 are classified by single characters of LK(4,
    ''' code - 100).
    ''' </summary>
    Public Sub Optellen()
        Dim i As Integer
        Dim j As Integer
        Dim g As Integer
        Dim r As Integer
        Dim Af As Integer
        Dim EmpR As Integer
        Dim OpgRchtSalB As Integer
        Dim OpgRchtSalN As Integer
        Dim teUsz As Boolean

        Try

            ' When SL(15, 5) is positive and SL(6, 5) plus SL(8, 5) is 0, LnLbPh gets the amounts
            ' of rows 100..199 whose LK entry has J at one of positions 11 to 14, or whose column
            ' 5 starts with 1. Otherwise those three SL amounts are added directly. The SL(19, 2)
            ' test below adds independently, so both can add for one booking.
            Fase = 2

            ' artiestenbeschikking
            If Val(SL(15, 5)) > 0 Then
                LL.Items.Add(CStr(EN) & " Artiest beschikking " & SL(15, 5))
                If Val(SL(6, 5)) + Val(SL(8, 5)) = 0 Then

                    Fase = 18
                    i = 19

                    ' i starts at 19 and the test looks one row ahead, so rows 20 up to the row
                    ' before the EINDESLIP marker are visited; if SL(20, 1) is the marker, no row
                    ' is read. A slip without the marker runs past the array bounds, raises an
                    ' exception and ends in this method's Catch.
                    Do Until SL(i + 1, 1) = "EINDESLIP"
                        i = i + 1
                        If Val(SL(i, 1)) >= 100 And Val(SL(i, 1)) < 200 Then
                            ' The code minus 100 picks the LK column; for example, code 134 reads
                            ' LK(4, 34).
                            If Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 11, 1) = "J" Or Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 12, 1) = "J" Or
                                Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 13, 1) = "J" Or Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 14, 1) = "J" Or
                                Mid(SL(i, 5), 1, 1) = "1" Then

                                LnLbPh(1, EN, TN) = LnLbPh(1, EN, TN) + Val(SL(i, 3))
                            End If
                        End If
                    Loop
                Else
                    LnLbPh(1, EN, TN) = LnLbPh(1, EN, TN) + Val(SL(6, 5)) + Val(SL(8, 5)) + Val(SL(15, 5))
                End If
            End If

            ' A 1 in the first character of SL(19, 2) adds SL(6, 5) and SL(8, 5) to LnLbPh and
            ' SL(8, 5) alone to LnTabBB. A 1 in the second character adds both amounts to LnSV.
            If Strings.Left(SL(19, 2), 1) = "1" Then
                LnLbPh(1, EN, TN) = LnLbPh(1, EN, TN) + Val(SL(6, 5)) + Val(SL(8, 5))
                LnTabBB(1, EN, TN) = LnTabBB(1, EN, TN) + Val(SL(8, 5))
            End If

            If Mid(SL(19, 2), 2, 1) = "1" Then
                LnSV(1, EN, TN) = LnSV(1, EN, TN) + Val(SL(6, 5)) + Val(SL(8, 5))
            End If

            Fase = 4
            Fase = 4
            Fase = 7
            LvLpRegToeg(1, EN, TN) = LvLpRegToeg(1, EN, TN) + Val(SL(14, 5))

            Fase = 8
            i = 19

            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1

                If Val(SL(i, 1)) >= 100 And Val(SL(i, 1)) < 200 Then

                    ' A J at character 17 of the LK entry marks the row for VakBsl.
                    If Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 17, 1) = "J" Then
                        VakBsl(1, EN, TN) = VakBsl(1, EN, TN) + Val(SL(i, 3))
                    End If
                End If
            Loop

            ' opgerente vakantietoeslag

            Fase = 9

            i = 19

            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1
                ' Only rows with the exact code 951 count for OpgRchtVakbsl.
                If Val(SL(i, 1)) = 951 Then
                    OpgRchtVakbsl(1, EN, TN) = OpgRchtVakbsl(1, EN, TN) + Val(SL(i, 3))
                End If
            Loop

            Fase = 12

            i = 19
            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1

                If Val(SL(i, 1)) >= 100 And Val(SL(i, 1)) < 200 Then
                    ' Character 28 of the LK entry selects the counter: C for ExtrSal here, V for
                    ' VerstrAanv, A for PrGebrAut, E for WrknBijdrAut, and any of W, A, V or E for
                    ' WrdLn. One row can therefore count in more than one counter.
                    If Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 28, 1) = "C" Then
                        ExtrSal(1, EN, TN) = ExtrSal(1, EN, TN) + Val(SL(i, 3))
                    End If
                End If
            Loop

            Fase = 121

            i = 19

            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1

                If Val(SL(i, 1)) >= 100 And Val(SL(i, 1)) < 200 Then
                    ' A T at character 23 marks ORT rows.
                    If Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 23, 1) = "T" Then
                        ORT(1, EN, TN) = ORT(1, EN, TN) + Val(SL(i, 3))
                    End If
                End If
            Loop

            Fase = 13

            i = 19

            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1

                If Val(SL(i, 1)) >= 100 And Val(SL(i, 1)) < 200 Then
                    If Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 28, 1) = "V" Then
                        VerstrAanv(1, EN, TN) = VerstrAanv(1, EN, TN) + Val(SL(i, 3))
                    End If
                End If
            Loop

            Fase = 14

            OpgRchtSalB = 0
            OpgRchtSalN = 0

            ' Scans ResStam rows 0 to 9 for a column 15 code strictly between 100 and 200 whose LK
            ' entry has C at character 28. The first such row r gives OpgRchtSalB = 950 + r and
            ' the second gives OpgRchtSalN. For example, if rows 2 and 5 qualify, slip rows coded
            ' 952 and 955 are added to OpgRchtExtrSal.
            r = -1
            Do While r < 9
                r = r + 1
                If Val(ResStam(r, 15)) > 100 And Val(ResStam(r, 15)) < 200 Then

                    Oude = Mid(LK(4, ConvertToInt32(ResStam(r, 15)) - 100), 28, 1)

                    If Mid(LK(4, ConvertToInt32(ResStam(r, 15)) - 100), 28, 1) = "C" Then
                        If OpgRchtSalB = 0 Then
                            OpgRchtSalB = 950 + r
                        Else
                            If OpgRchtSalN = 0 Then
                                OpgRchtSalN = 950 + r
                            End If
                        End If
                    End If

                End If

            Loop

            Fase = 16

            ' The range test excludes 0, which means no reservation row qualified.
            If OpgRchtSalB >= 950 And OpgRchtSalB < 960 Then
                i = 19

                Do Until SL(i + 1, 1) = "EINDESLIP"
                    i = i + 1
                    If Val(SL(i, 1)) = OpgRchtSalB Then
                        OpgRchtExtrSal(1, EN, TN) = OpgRchtExtrSal(1, EN, TN) + Val(SL(i, 3))
                    End If
                Loop
            End If

            Fase = 17
            If OpgRchtSalN >= 950 And OpgRchtSalB < 960 Then
                i = 19

                Do Until SL(i + 1, 1) = "EINDESLIP"
                    i = i + 1
                    If Val(SL(i, 1)) = OpgRchtSalN Then
                        OpgRchtExtrSal(1, EN, TN) = OpgRchtExtrSal(1, EN, TN) + Val(SL(i, 3))
                    End If
                Loop
            End If


            Fase = 18
            i = 19

            ' For LnInGld, a row counts when its LK entry has 1 at characters 5 and 10, something
            ' other than E at character 28, and LK(3, ...) not equal to 15. Failing that, an F at
            ' character 28 also counts. Substring is zero-based, so Substring(27, 1) reads the
            ' same character that Mid(…, 28, 1) reads elsewhere.
            Do Until SL(i + 1, 1).ToUpper = "EINDESLIP"
                i = i + 1

                If ConvertToDouble(SL(i, 1)) >= 100 And ConvertToDouble(SL(i, 1)) < 200 Then

                    If LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(4, 1) = "1" And
                        LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(9, 1) = "1" And
                        LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(27, 1) <> "E" And
                        ConvertToDouble(LK(3, ConvertToInt32(SL(i, 1)) - 100)) <> 15 Then

                        LnInGld(1, EN, TN) += ConvertToDouble(SL(i, 3))

                    ElseIf LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(27, 1) = "F" Then

                        LnInGld(1, EN, TN) += ConvertToDouble(SL(i, 3))

                    End If

                End If
            Loop


            Fase = 20
            i = 19

            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1

                If Val(SL(i, 1)) >= 100 And Val(SL(i, 1)) < 200 Then
                    If Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 28, 1) = "W" Or Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 28, 1) = "A" Or Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 28, 1) = "V" Or
                    Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 28, 1) = "E" Then

                        WrdLn(1, EN, TN) = WrdLn(1, EN, TN) + Val(SL(i, 3))

                    End If
                End If
            Loop

            Fase = 22
            ' LnOwrk is counted only when Emp(70) is 11 to 15, from rows whose LK entry has 2 at
            ' character 30.
            If Val(Emp(70)) >= 11 And Val(Emp(70)) <= 15 Then
                i = 19

                Do Until SL(i + 1, 1) = "EINDESLIP"
                    i = i + 1

                    If Val(SL(i, 1)) >= 100 And Val(SL(i, 1)) < 200 Then
                        If Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 30, 1) = "2" Then

                            LnOwrk(1, EN, TN) = LnOwrk(1, EN, TN) + Val(SL(i, 3))

                        End If
                    End If
                Loop
            End If


            Fase = 24
            i = 19

            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1

                ' Rows 410 and 411 are stored with the opposite sign, so an amount of -250 adds
                ' 250 to IngLbPh.
                If Val(SL(i, 1)) = 410 Or Val(SL(i, 1)) = 411 Then

                    IngLbPh(1, EN, TN) = IngLbPh(1, EN, TN) + Val(SL(i, 3)) * -1

                End If
            Loop

            If Mid(SL(17, 4), 2, 1) = "1" Then
                GrPMA(1, EN, TN) = GrPMA(1, EN, TN) + Getal
            End If

            Fase = 39

            'stuk over de pensioengrondslagen
            Fase = 41
            Fase = 42
            ErBnaam = EmpNr
            Oude = SL(17, 5)

            ' SL(17, 5) is text split by * characters. With Gt 3 the loop leaves j at the second
            ' star and i at the third, so Mid takes the third field; Gt 6 later takes the sixth.
            ' For example, a*b*c*d*e*f* gives c and then f. With fewer stars InStr returns 0, the
            ' Mid length turns negative, and the call raises into the Catch.
            Gt = 3
            i = InStr(Oude, "*")

            For g = 2 To Gt
                j = i
                i = InStr(i + 1, Oude, "*")
            Next g

            Fase = 421
            Oude = Mid(Oude, j + 1, i - j - 1)

            Getal = Val(Oude)

            ' Both extracted fields are added to GrBijdrZvw: the third one here and the sixth one
            ' below.
            GrBijdrZvw(1, EN, TN) = GrBijdrZvw(1, EN, TN) + Getal

            Fase = 422
            i = 19

            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1
                ' Rows 700 to 899 whose column 5 contains WNSZVW* add their amount unchanged to
                ' WghZvw. WNSZVWV* does not contain that text, so those rows are not counted here.
                If Val(SL(i, 1)) >= 700 And Val(SL(i, 1)) < 800 Then
                    Fase = 423
                    If InStr(SL(i, 5), "WNSZVW*") > 0 Then
                        WghZvw(1, EN, TN) = WghZvw(1, EN, TN) + Val(SL(i, 3))
                    End If
                ElseIf Val(SL(i, 1)) >= 800 And Val(SL(i, 1)) < 900 Then
                    Fase = 424
                    If InStr(SL(i, 5), "WNSZVW*") > 0 Then
                        WghZvw(1, EN, TN) = WghZvw(1, EN, TN) + Val(SL(i, 3))
                    End If
                End If
            Loop

            Fase = 43

            Oude = SL(17, 5)

            Gt = 6
            i = InStr(Oude, "*")

            For g = 2 To Gt
                j = i
                i = InStr(i + 1, Oude, "*")
            Next g

            Oude = Mid(Oude, j + 1, i - j - 1)

            Getal = Val(Oude)
            GrBijdrZvw(1, EN, TN) = GrBijdrZvw(1, EN, TN) + Getal

            i = 19

            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1

                ' Rows 200 to 399 whose column 5 contains WNSZVWV* add to BijdrZvw with the sign
                ' flipped.
                If Val(SL(i, 1)) >= 200 And Val(SL(i, 1)) < 300 Then
                    If InStr(SL(i, 5), "WNSZVWV*") > 0 Then
                        BijdrZvw(1, EN, TN) = BijdrZvw(1, EN, TN) + Val(SL(i, 3)) * -1
                    End If
                ElseIf Val(SL(i, 1)) >= 300 And Val(SL(i, 1)) < 400 Then
                    If InStr(SL(i, 5), "WNSZVWV*") > 0 Then

                        BijdrZvw(1, EN, TN) = BijdrZvw(1, EN, TN) + Val(SL(i, 3)) * -1
                    End If
                End If
            Loop

            Fase = 44

            i = 19

            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1
                If Val(SL(i, 1)) >= 100 And Val(SL(i, 1)) < 200 Then

                    Oude = LK(4, ConvertToInt32(SL(i, 1)) - 100)

                    If Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 28, 1) = "A" Then
                        PrGebrAut(1, EN, TN) = PrGebrAut(1, EN, TN) + Val(SL(i, 3))
                    End If
                End If
            Loop

            Fase = 46
            i = 19

            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1
                If Val(SL(i, 1)) >= 100 And Val(SL(i, 1)) < 200 Then
                    If Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 28, 1) = "E" Then

                        WrknBijdrAut(1, EN, TN) = WrknBijdrAut(1, EN, TN) + Val(SL(i, 3)) * -1
                    End If
                End If
            Loop


            Fase = 50
            i = 19

            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1
                If Val(SL(i, 1)) >= 100 And Val(SL(i, 1)) < 200 Then
                    ' A J at character 22 marks LvLpReg rows, stored with the sign flipped; a J at
                    ' character 20 marks Reisk rows, kept as they are.
                    If Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 22, 1) = "J" Then
                        LvLpReg(1, EN, TN) = LvLpReg(1, EN, TN) + Val(SL(i, 3)) * -1
                    End If
                End If
            Loop

            Fase = 52
            i = 19
            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1
                If Val(SL(i, 1)) >= 100 And Val(SL(i, 1)) < 200 Then
                    If Mid(LK(4, ConvertToInt32(SL(i, 1)) - 100), 20, 1) = "J" Then

                        Reisk(1, EN, TN) = Reisk(1, EN, TN) + Val(SL(i, 3))
                    End If
                End If
            Loop

            Fase = 54
            ' Single slip fields are added directly. SL(5, 4) was already scaled for VAD slips
            ' before this call, so AantVerlU and UrenInclOU get the scaled value.
            VerrArbKrt(1, EN, TN) = VerrArbKrt(1, EN, TN) + Val(SL(5, 1))

            Fase = 56
            AantSV(1, EN, TN) = AantSV(1, EN, TN) + Val(SL(3, 3))

            Fase = 58
            AantVerlU(1, EN, TN) = AantVerlU(1, EN, TN) + Val(SL(5, 4))
            UrenInclOU(EN, TN) = UrenInclOU(EN, TN) + Val(SL(5, 4))
            UrenExclOU(EN, TN) = UrenExclOU(EN, TN) + Val(SL(15, 2))

            Fase = 60

            ' The DivCod entry for TN is replaced, not appended to, so the master-data code from
            ' Log1Actief is overwritten for each period that has a booking. The new code starts
            ' with character 1 and characters 3 to 5 of SL(2, 1).
            DivCod(1, EN, TN) = Strings.Left(SL(2, 1), 1)
            Oude = Mid(SL(2, 1), 3, 3)
            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            Fase = 62

            Af = 0
            Oude = ""
            teUsz = True
            ' Same slot scan as in Log1Actief, but the bit is taken from SL(2, 4) rather than
            ' Emp(94). With no WNSWAOBASIS* slot at all, teUsz stays True and Af stays 0, so Oude
            ' passes through 0 and ends as N.
            For EmpR = 50 To 920 Step 30
                If WG(EmpR + 2) = "WNSWAOBASIS*" Then
                    Af = ConvertToInt32((EmpR - 20) / 30)

                    If WG(EmpR + 1) = "N" Then
                        teUsz = False

                    Else
                        teUsz = True
                        Exit For
                    End If

                End If
            Next

            Oude = "N"
            If teUsz Then
                Oude = "J"
            End If

            If Oude <> "N" Then
                Oude = "0"
                If Af > 0 Then
                    ' Only the first 30 characters of SL(2, 4) are used, one per WG slot.
                    Oude = Strings.Left(SL(2, 4), 30)
                    Oude = Mid(Oude, Af, 1)
                End If

                If Oude = "1" Then
                    Oude = "J"
                Else
                    Oude = "N"
                End If

                If LftInMnd >= AowInMnts Then Oude = "N"

                ' Besides the age and Emp(70) rules, a 0 at the fourth character of SL(19, 2)
                ' forces N here and in the two flags below. Substring raises if that field has
                ' fewer than four characters.
                If SL(19, 2).Substring(3, 1) = "0" Then Oude = "N"

                If Oude = "J" And Val(Emp(70)) = 17 Then
                    Oude = "N"
                End If

            End If

            If Oude = "J" And Not DezeEmpIsUitDienst Then
                ErIsEenVerz = True
            End If
            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            Fase = 70

            Af = 0
            Oude = ""
            teUsz = True
            For EmpR = 50 To 920 Step 30
                If WG(EmpR + 2) = "WNSWE*" Then
                    Af = ConvertToInt32((EmpR - 20) / 30)
                    If WG(EmpR + 1) = "N" Then
                        teUsz = False
                    Else
                        teUsz = True
                        Exit For
                    End If
                End If
            Next

            Oude = "N"
            If teUsz Then
                Oude = "J"
            End If

            If Oude <> "N" Then
                Oude = "0"
                If Af > 0 Then
                    Oude = Strings.Left(SL(2, 4), 30)
                    Oude = Mid(Oude, Af, 1)
                End If

                If Oude = "1" Then
                    Oude = "J"
                Else
                    Oude = "N"
                End If

                If LftInMnd >= AowInMnts Then Oude = "N"

                If SL(19, 2).Substring(3, 1) = "0" Then Oude = "N"

                If Oude = "J" And Val(Emp(70)) = 17 Then
                    Oude = "N"
                End If
            End If

            If Oude = "J" And Not DezeEmpIsUitDienst Then
                ErIsEenVerz = True
            End If

            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude


            Fase = 72
            ' The third flag is the last character of SL(2, 4).
            If Strings.Right(SL(2, 4), 1) = "1" Then
                Oude = "J"
            Else
                Oude = "N"
            End If

            If LftInMnd >= AowInMnts Then Oude = "N"

            If SL(19, 2).Substring(3, 1) = "0" Then Oude = "N"

            If Oude = "J" And Val(Emp(70)) = 17 Then
                Oude = "N"
            End If

            If Oude = "J" And Not DezeEmpIsUitDienst Then
                ErIsEenVerz = True
            End If

            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            Fase = 74
            Af = 0
            ' The WNSZVW* and WNSZVWV* parts repeat the master-data logic and still read Emp(94),
            ' so they give the same letter as in Log1Actief.
            For EmpR = 50 To 920 Step 30

                If WG(EmpR + 2) = "WNSZVW*" And WG(EmpR + 1) = "J" Then
                    Af = ConvertToInt32((EmpR - 20) / 30)
                End If
            Next

            Oude = "N"
            Oude2 = "N"

            If Af > 0 Then
                If Mid(Emp(94), Af, 1) = "1" Then
                    Oude = "J"
                End If
            End If

            If Oude = "J" Then
                Oude2 = "K"
            Else
                Oude2 = "A"
            End If

            If Val(Emp(72)) = 1 Then
                Oude2 = "H"
            ElseIf Val(Emp(78)) = 1 Then
                Oude2 = "H"
            ElseIf Val(Emp(76)) = 1 Then
                Oude2 = "G"
            ElseIf Val(Emp(79)) = 1 Then
                Oude2 = "G"
            End If

            Fase = 75
            Af = 0
            For EmpR = 50 To 920 Step 30

                If WG(EmpR + 2) = "WNSZVWV*" AndAlso WG(EmpR + 1) = "J" Then
                    Af = ConvertToInt32((EmpR - 20) / 30)
                End If
            Next

            Oude = "N"
            If Af > 0 Then
                If Mid(Emp(94), Af, 1) = "1" Then
                    Oude = "J"
                End If
            End If


            If Oude = "J" Then
                '29-10-2018
                If Oude2 = "A" Then
                    Oude = "M"
                ElseIf Oude2 = "K" Then
                    Oude = "N"
                Else
                    Oude = "M"
                End If
            Else
                Oude = Oude2
            End If

            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            Fase = 76
            ' codes B, Z, O voor beslagvrije voet, anders -
            If SL(16, 1) = "B" Or SL(16, 1) = "Z" Or SL(16, 1) = "O" Then
                Oude = SL(16, 1)
            Else
                Oude = "-"
            End If
            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            ' An SL(2, 1) ending in NN gives N; anything else gives J.
            Fase = 78
            ' ww werkn
            If Strings.Right(SL(2, 1), 2) = "NN" Then
                Oude = "N"
            Else
                Oude = "J"
            End If

            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude


            Fase = 79
            ' ZW werkn
            If Val(SL(17, 2)) > 0 Then
                Oude = "J"
            Else
                Oude = "N"
            End If

            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            Fase = 792

            ' The remaining flags come from character 2 of SL(17, 4), a positive SL(14, 1) and
            ' character 5 of SL(17, 4).
            If Mid(SL(17, 4), 2, 1) = "1" Then
                Oude = "J"
            Else
                Oude = "N"
            End If

            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            Fase = 793
            If Val(SL(14, 1)) > 0 Then
                Oude = "J"
            Else
                Oude = "N"
            End If

            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            Fase = 794
            If Mid(SL(17, 4), 5, 1) = "1" Then
                Oude = "J"
            Else
                Oude = "N"
            End If

            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            ' PensiAatjes runs last because it reads the SL rows and the EN, TN and EmpT values as
            ' the caller left them.
            PensiAatjes()

        Catch ex As Exception
            ErModule = "APGolp - FrmLog1 - SubOptellen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads two key=value texts from the booking: SL(16, 3) with keys PI0..PI9 and SL(16, 4) with
    ''' SI0..SI9. Each value found is divided by 100 and added to slot 2 of PA for the matching
    ''' product, employee position EmpT and period TN. It adds only when SectorID equals 018 and the
    ''' product is already in ProductCode.
    ''' </summary>
    Sub TelGrondslagen()
        Dim SIof As String
        Dim Pens As String
        Dim teller As Integer
        Dim A As Integer
        Dim K As Integer
        Dim M As Integer
        Dim EenTeller As Boolean
        Dim Producti As String
        Dim GejTel As Integer
        Try
            Fase = 100
            Fase = 100

            ' wordt hier opgeteld naar productcodes

            Fase = 102
            For teller = 1 To 2
                If teller = 1 Then
                    Pens = SL(16, 3)
                    SIof = "PI"
                Else
                    Pens = SL(16, 4)
                    SIof = "SI"
                End If


                Fase = 105


                For A = 0 To 9 'Eerst PI kijken
                    ' Z is the position of a key such as PI3=, and its value starts four
                    ' characters later. For example, in PI3=12345*SI1=... Mid from Z+4 takes
                    ' 12345*SI1=; Val stops at the star and gives 12345, so 123.45 is added.
                    Z = InStr(Pens, SIof & A.ToString & "=")
                    If Z > 0 Then
                        EenTeller = True
                        If teller = 1 Then
                            ' A key is skipped when both Emp(95) and Emp(94) have 0 at its slot:
                            ' character A+1 for PI keys and A+21 for SI keys. When a field is too
                            ' short, Mid returns no character, which does not equal 0, so the key
                            ' is kept.
                            If Mid(Emp(95), A + 1, 1) = "0" And Mid(Emp(94), A + 1, 1) = "0" Then
                                EenTeller = False
                            End If
                        ElseIf teller = 2 Then
                            If Mid(Emp(95), A + 21, 1) = "0" And Mid(Emp(94), A + 21, 1) = "0" Then
                                EenTeller = False
                            End If
                        End If

                        If EenTeller Then
                            M = A

                            ' SI keys map to slots 21 to 30. The product name is read from WG(22 +
                            ' (M + 1) * 30), the same EmpR+2 cell the slot scans use: M 0 reads
                            ' WG(52) and M 20 reads WG(652).
                            If teller <> 1 Then
                                '  Als SI dan is M = A + 20
                                M = A + 20
                            End If

                            Producti = UCase(Trim(WG((22 + (M + 1) * 30))))
                            GejTel = 0

                            ' The first matching ProductCode position is used, and the search
                            ' stops there.
                            For K = 1 To PCodelaatste
                                If Producti = ProductCode(K) Then
                                    GejTel = K
                                    Exit For
                                End If

                            Next
                            If GejTel > 0 Then
                                If SectorID = "018" Then
                                    PA(GejTel, 2, EmpT, TN) = PA(GejTel, 2, EmpT, TN) + (Val(Mid(Pens, Z + 4, 10)) / 100)
                                End If
                            End If
                        End If
                    End If

                Next
            Next

        Catch ex As Exception

            ErModule = "APGolp - FrmLog1 - TelGrondslagen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Called at the end of Optellen for one booking. It records hours and part-time values for EN
    ''' and TN, then books slip row amounts into PA per product for employee position EmpT and
    ''' period TN. Finally it books reservation rows 950 to 959 into the products named in column 25
    ''' of ResStam.
    ''' </summary>
    Sub PensiAatjes()
        Dim Producti As String
        Dim Regel As Integer
        Dim AGPi As Double
        Dim DifBrutoSomRenlavioMaar0750 As Double
        Dim DifReduSomRenlavioMaar0750 As Double
        Dim BrutoSom As Double
        Dim RedSom As Double
        Dim GejTel As Integer
        Dim i As Integer
        Dim j As Integer
        Dim EmppT As Integer
        Try

            Fase = 1

            ' SL(5, 4) has already been scaled for VAD slips by the caller, so GewerkteUren gets
            ' the scaled hours.
            GewerkteUren(EN, TN) = GewerkteUren(EN, TN) + Val(SL(5, 4))


            Fase = 2

            ' A WG(18) outside 35 to 40 logs a line and shows a message box. This happens on every
            ' call, so once for each booking processed.
            If Val(WG(18)) < 35 Or Val(WG(18)) > 40 Then
                Oude = "Werkgever > standaard aantal uren/week moet zijn 35 t/m 40. Minder wordt (tzt) afgekeurd."
                LL.Items.Add(Oude)
                MessageBox.Show(Oude)
            End If

            AantUNormWk(EN, TN) = Val(WG(18))
            ArbDuur(EN, TN) = Val(SL(4, 2))


            ' DeeltijdSl153 is set only when SL(15, 3) is nonzero. For VAD slips it is scaled by
            ' 100/90, so 27 becomes 30; otherwise the slip text is stored. UurloonSl181 is
            ' likewise set only when SL(18, 1) is nonzero, so an earlier value for the same EN and
            ' TN is otherwise kept.
            If Val(SL(15, 3)) <> 0 Then
                If SL(10, 10) = "VAD" Then
                    DeeltijdSl153(EN, TN) = DoubleToString(Val(SL(15, 3)) * 100 / 90)
                Else
                    DeeltijdSl153(EN, TN) = SL(15, 3)
                End If
            End If

            If Val(SL(18, 1)) <> 0 Then
                UurloonSl181(EN, TN) = SL(18, 1)
            End If

            Fase = 6
            Dim Uitzuiv(30) As Boolean

            For EmppT = 1 To 30
                Uitzuiv(EmppT) = True

            Next


            Fase = 6053
            AGPi = 0
            i = 19
            ' Unlike the scans in Optellen, this test reads row i before the increment, so the
            ' rows visited are 20 up to and including the marker row. Val of the marker text is 0,
            ' which falls in no code range, so Regel stays 0 and nothing is booked for that row.
            Do Until UCase(SL(i, 1)) = "EINDESLIP"

                i = i + 1

                ErBnaam = i.ToString

                Fase = 10
                ' All amounts are reset for each row, so every row is booked on its own, and the
                ' += below adds at most one row's value. AGPi takes column 2 of the row when that
                ' is positive.
                DifBrutoSomRenlavioMaar0750 = 0
                DifReduSomRenlavioMaar0750 = 0
                AGPi = 0
                Regel = 0
                BrutoSom = 0
                RedSom = 0
                ' Rows 200 to 300 and 300 to 400 put their amount, with the sign flipped, into
                ' both BrutoSom and RedSom. Rows 700 to 900 keep the sign and set only BrutoSom.
                ' Regel is the code minus the range base: code 205 with amount -12.50 gives Regel
                ' 5 and BrutoSom 12.50, while code 300 takes the first branch and gets Regel 100.
                If Val(SL(i, 1)) >= 200 And Val(SL(i, 1)) <= 300 Then
                    Regel = ConvertToInt32(SL(i, 1)) - 200
                    BrutoSom = Val(SL(i, 3)) * -1
                    RedSom = DifReduSomRenlavioMaar0750 + Val(SL(i, 3)) * -1
                    If Val(SL(i, 2)) > AGPi Then
                        AGPi = Val(SL(i, 2))
                    End If

                ElseIf Val(SL(i, 1)) >= 300 And Val(SL(i, 1)) <= 400 Then
                    Regel = ConvertToInt32(SL(i, 1)) - 300
                    BrutoSom = Val(SL(i, 3)) * -1
                    RedSom = Val(SL(i, 3)) * -1
                    If Val(SL(i, 2)) > AGPi Then
                        AGPi = Val(SL(i, 2))
                    End If
                ElseIf Val(SL(i, 1)) >= 700 And Val(SL(i, 1)) <= 800 Then
                    Regel = ConvertToInt32(SL(i, 1)) - 700
                    BrutoSom = Val(SL(i, 3))
                    If Val(SL(i, 2)) > AGPi Then
                        AGPi = Val(SL(i, 2))
                    End If
                ElseIf Val(SL(i, 1)) >= 800 And Val(SL(i, 1)) <= 900 Then
                    Regel = ConvertToInt32(SL(i, 1)) - 800
                    BrutoSom = Val(SL(i, 3))
                    If Val(SL(i, 2)) > AGPi Then
                        AGPi = Val(SL(i, 2))
                    End If
                End If

                ' For VAD slips, lines marked RENLAVIO-ML-AB are scaled by 100/90. For example, 45.00
                ' becomes 50.00.
                If SL(10, 10) = "VAD" And SL(i, 15) = "RENLAVIO-ML-AB" Then
                    DifBrutoSomRenlavioMaar0750 += AfrondXDec(BrutoSom * 100 / 90, 2)
                    DifReduSomRenlavioMaar0750 += AfrondXDec(RedSom * 100 / 90, 2)
                Else
                    DifBrutoSomRenlavioMaar0750 += AfrondXDec(BrutoSom, 2)
                    DifReduSomRenlavioMaar0750 += AfrondXDec(RedSom, 2)
                End If

                If i = 43 Then
                    Oude = ""
                End If

                Fase = 12

                ' Regel 11 to 19 are passed over, and only 1 to 30 are used, matching the 30 WG
                ' slots. The product name comes from WG(22 + Regel * 30), so Regel 5 reads
                ' WG(172). The names P and OV, an empty name, or one starting with WNS are cleared
                ' and book nothing.
                If Not (Regel > 10 And Regel < 20) Then

                    Fase = 21

                    If Regel > 0 And Regel <= 30 Then

                        Producti = WG(22 + Regel * 30)
                        Producti = Trim(UCase(Producti))
                        If Producti = "P" Or Strings.Left(Producti, 3) = "WNS" Or Trim(Producti) = "" Or Trim(UCase(Producti)) = "OV" Then
                            Producti = ""
                        End If

                        Fase = 25

                        GejTel = 0

                        If Producti <> "" Then

                            'set naam pensioenvorm

                            Fase = 251
                            ErBnaam = WG(43 + Regel * 30)

                            PAvoorRENLAVIO = False
                            ' WG(43 + Regel * 30) must be numeric, because CInt raises otherwise.
                            ' A link whose lvp6 name contains DETAILHANDEL or RECREATIE sets
                            ' PAvoorRENLAVIO.
                            If WG(43 + Regel * 30) <> "" And WG(43 + Regel * 30) <> Nothing Then
                                Fase = 252
                                Koppeling = CInt(WG(43 + Regel * 30))
                                If Koppeling > 0 Then

                                    Dim Loc As Integer = InStr(lvp6(Koppeling, 2).ToUpper, "DETAILHANDEL")
                                    Dim Loc2 As Integer = InStr(lvp6(Koppeling, 2).ToUpper, "RECREATIE")
                                    Fase = 253
                                    If Loc > 0 Or Loc2 > 0 Then
                                        PAvoorRENLAVIO = True
                                    End If
                                Else
                                    ' Without a link, the question is asked only while Soortvraag
                                    ' is False, so at most once while it stays True. An empty
                                    ' answer or "1" sets PAvoorRENLAVIO.
                                    If Not Soortvraag Then
                                        Soortvraag = True
                                        PAvoorRENLAVIO = False
                                        MessBody = "Geen koppeling gevonden. Geef aan voor welke instantie: " & Environment.NewLine
                                        MessBody = MessBody & "1 = Syntrus Achmea " & Environment.NewLine
                                        MessBody = MessBody & "2 = TKP " & Environment.NewLine
                                        MessKop = "LogiSal RENLAVIO"
                                        InpBoxDefault = "1"
                                        InpBoxAntw = Interaction.InputBox(MessBody, MessKop)

                                        If InpBoxAntw = "" Then
                                            PAvoorRENLAVIO = True
                                        End If
                                        If InpBoxAntw = "1" Then
                                            PAvoorRENLAVIO = True

                                        End If
                                    End If

                                End If

                            End If

                            Fase = 252
                            GejTel = 0
                            ' Unlike TelGrondslagen, this search has no early exit, so the last
                            ' matching ProductCode position wins.
                            For j = 1 To PCodelaatste
                                If Producti = ProductCode(j) Then
                                    GejTel = j
                                End If
                            Next

                            Fase = 253
                            ' An unknown product other than SPAWW is logged, raises VermoedFout
                            ' and increments Pft. Only the first 20 such lines are kept in
                            ' PrFouten; later ones are counted but not stored.
                            If GejTel = 0 AndAlso Producti <> "SPAWW" Then
                                LTe = "GEEN HERKENBARE PRODUCTCODE. WORDT NIET OPGENOMEN. " & Producti
                                LL.Items.Add(LTe)
                                VermoedFout = True
                                Pft = Pft + 1
                                If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                            End If

                        End If

                        Fase = 254

                        If GejTel <> 0 Then
                            Fase = 29
                            ' Uurl is set only when a product was found: from SL(14, 2) through
                            ' Mooigetal, or 0 when that field is zero.
                            Uurl(EN, TN) = "0"
                            If Val(SL(14, 2)) <> 0 Then
                                Uurl(EN, TN) = Mooigetal(Val(SL(14, 2)))
                            Else
                                Fase = 33
                            End If

                        Else
                            ' Without a product, the row's amounts are dropped so nothing is
                            ' booked below.
                            Fase = 63
                            GejTel = 0
                            DifBrutoSomRenlavioMaar0750 = 0
                            DifReduSomRenlavioMaar0750 = 0
                            AGPi = 0
                        End If
                        Fase = 71

                        ' A booked row adds its gross amount to slot 1 and its reduced amount to
                        ' slot 6. Slot 3 is overwritten with the row's rounded column 2, so the
                        ' last booked row for a product and period decides it. The log line shows
                        ' the period as TN + 1, counting from 1.
                        If GejTel <> 0 And DifBrutoSomRenlavioMaar0750 <> 0 Then
                            Fase = 77
                            PA(GejTel, 1, EmpT, TN) += DifBrutoSomRenlavioMaar0750
                            PA(GejTel, 6, EmpT, TN) += DifReduSomRenlavioMaar0750
                            PA(GejTel, 3, EmpT, TN) = AfrondXDec(AGPi, 2)

                            LL.Items.Add("Wn: " & EN.ToString & " .Per: " & (TN + 1).ToString & ". " & ProductCode(GejTel) & " premie= " & DifBrutoSomRenlavioMaar0750)
                            LL.Items.Add("Wn: " & EN.ToString & " .Per: " & (TN + 1).ToString & ". " & ProductCode(GejTel) & " grsl3= " & AGPi)
                        Else
                            Oude = ""
                        End If

                        Fase = 666
                    End If
                End If
                Fase = 777
            Loop
            Fase = 779
            Fase = 414

            'Reserveringen wegschrijven
            DifBrutoSomRenlavioMaar0750 = 0
            DifReduSomRenlavioMaar0750 = 0
            AGPi = 0
            ' For each reservation row 0 to 9 whose column 25 product name is longer than four
            ' characters, the slip rows coded 950 plus that row number are summed and added to
            ' slot 1 of PA for that product. For example, reservation row 3 collects slip rows
            ' coded 953.
            For EmppT = 0 To 9
                If Len(Trim(ResStam(EmppT, 25))) > 4 Then
                    DifBrutoSomRenlavioMaar0750 = 0
                    Producti = Trim(ResStam(EmppT, 25))
                    GejTel = 0
                    For j = 1 To PCodelaatste
                        If Producti = ProductCode(j) Then
                            GejTel = j
                        End If
                    Next
                    If GejTel = 0 Then
                        LTe = "RENLAVIO: DE RV-PRODUCTCODE IS NIET GEVONDEN " & ResStam(EmppT, 25)
                        LL.Items.Add(LTe)
                        VermoedFout = True
                        Pft = Pft + 1
                        If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                    End If

                    'verzamelen

                    If GejTel <> 0 Then

                        i = 19
                        ' As in the loop above, the marker row is visited too; Val of its text is
                        ' 0, which matches no 950-range code.
                        Do Until UCase(SL(i, 1)) = "EINDESLIP"

                            i = i + 1
                            Fase = 311

                            If Val(SL(i, 1)) = 950 + EmppT Then
                                DifBrutoSomRenlavioMaar0750 += Val(SL(i, 3))
                            End If
                        Loop

                    End If

                    If GejTel <> 0 And DifBrutoSomRenlavioMaar0750 <> 0 Then

                        PA(GejTel, 1, EmpT, TN) = PA(GejTel, 1, EmpT, TN) + DifBrutoSomRenlavioMaar0750
                        PA(GejTel, 3, EmpT, TN) = PA(GejTel, 3, EmpT, TN) + AfrondXDec(AGPi, 2)

                        LL.Items.Add("Resv: Wn: " & EN.ToString & " .Per: " & TN.ToString & ". " & ProductCode(GejTel) & " premie " & DifBrutoSomRenlavioMaar0750)
                    End If
                End If
            Next

            Oude = ""

        Catch ex As Exception

            ErModule = "APGolp - FrmLog1 - SubPensiAatjes"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Calls SchrijfOpenModuleFix with False and a key built from a fixed prefix and
    ''' gebruiker.loginNaam, then calls QuitApplication.
    ''' </summary>
    Private Sub cmdX_Click(sender As System.Object, e As System.EventArgs) Handles cmdX.Click

        Try
            SchrijfOpenModuleFix(False, "RENLAVIO" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "APGolp - FrmLog1 - cmdX_click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Resets Fase and ErBnaam, calls AlleVarLeeg, then shows Frm0WgKies before closing this form.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Fase = 0
            ErBnaam = ""
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "APGolp - FrmLog1 - cmdX_click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Clears PAvoorRENLAVIO before any booking is processed. The inner Try lets a failing
    ''' BringToFront pass without skipping the title, which shows Jaar and WgNaam.
    ''' </summary>
    Private Sub Frm2Log1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            PAvoorRENLAVIO = False

            Try
                Me.BringToFront()
            Catch ex As Exception
            End Try

            Me.Text = "Verzamelen cijfers " & Jaar & "  " & WgNaam

        Catch ex As Exception
            ErModule = "APGolp - FrmLog1 - frmload"
            ErPres()
        End Try
    End Sub
End Class
