' Compares the pension declarations already filed for earlier periods of the year with the payroll
' data now held, and decides which periods must be declared again. When the form is first shown,
' Frm3Log2_Shown runs Log2Actief once. Log2Actief reads each stored XML file through LeesXML,
' matches it to a period in LaTV and calls Histtellen for every income relation, which adds the
' declared premiums, hours and personal dates to shared arrays under first index 0. Log2Actief
' then checks those declared values against the current ones, held under index 1, and against the
' current employee dates, setting TeKorrigerenTV per period and FataalFout for blocking
' differences. All state is shared module data (Ber, P1, P2, Z1 to Z4, EmpX, PerX), so Histtellen
' only gives correct results right after Log2Actief has set Z1, Z2, EmpX and PerX for the current
' block.
Imports SelnoDor.GeneralFunctions

Public Class Frm3Log2
    ''' <summary>
    ''' Set on the first Shown event so the history check in Log2Actief runs only once for this form
    ''' instance.
    ''' </summary>
    Dim Act2Gedaan As Boolean
    Private Sub FrmLog2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    ''' <summary>
    ''' Takes back the one-period increase made in FrmLog2_Load for a year correction, so
    ''' AangifteTijdvak returns to its earlier value; Load and FormClosed must stay paired or the
    ''' period count drifts by one on every visit.
    ''' </summary>
    Private Sub FrmLog2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Fase = 0 : ErBnaam = ""
            If JaarCorr Then AangifteTijdvak -= 1
        Catch ex As Exception
            ErModule = "UPA - FrmLog2 - FrmLog2_FormClosed" : ErPres()
        End Try
    End Sub

    Private Sub FrmLog2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Fase = 0 : ErBnaam = ""
        Try
            ' F1 and F2 both open the help address through the shell, and suppressing the key
            ' press keeps the key from reaching the focused control.
            If (e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1) Then Process.Start(Helpadres) : e.SuppressKeyPress = True
        Catch Ex As Exception
            ErModule = "UPA - FrmLog2 - FrmLog2_KeyDown" : ErPres()
        End Try
    End Sub

    Private Sub FrmLog2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' A failure to bring the form forward is ignored, so the caption and the instruction
            ' text are still set.
            Try
                Me.BringToFront()
            Catch ex As Exception

            End Try
            Me.Text = "Historie UPA " + UitvoerderKorteNaam + " " + Jaar + "  " + WgNaam

            ' Oude is the shared scratch string here; its lines are joined with vbCr and shown in
            ' label3.
            Oude = "Nu wordt de data van voorgaande perioden vergeleken met de gedane aangiften."
            Oude += vbCr
            Oude += "Als hier verschillen in geld aangetroffen worden dan is de administratie van het"
            Oude += vbCr
            Oude += "betreffende tijdvak gewijzigd en zal LogiSal u voorstellen die periode opnieuw aan te geven."
            Oude += vbCr
            Oude += "Als dit klaar is kijkt u naar hoofdletters in het logboek en klikt u op Volgende."

            label3.Text = Oude

            ' For a year correction AangifteTijdvak is raised by one while this form is open,
            ' which widens every loop in Log2Actief that runs to AangifteTijdvak or
            ' AangifteTijdvak - 1 by one period; FormClosed takes the one back.
            If JaarCorr Then AangifteTijdvak += 1
        Catch ex As Exception
            ErModule = "UPA - FrmLog2 - FrmLog2_load" : ErPres()
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            ' In a year correction the form only continues when at least one of the period slots 0
            ' to 12 of TeKorrigerenTV is above zero; otherwise the user is told there is nothing
            ' to correct and the End statement stops the whole program, not just this form.
            If JaarCorr Then
                Oude = "n"
                For x As Integer = 0 To 12
                    If TeKorrigerenTV(x) > 0 Then
                        Oude = "j"
                    End If
                Next
                If Oude = "n" Then
                    Oude = "Er is niets te korrigeren. Deze module wordt beeindigd."
                    MessageBox.Show(Oude)
                    Me.Close()
                    End
                End If
            End If

            ' The flow moves on to the sender form, and closing this form also runs
            ' FrmLog2_FormClosed.
            Frm4Afzender.Show()
            Me.Close()
            Exit Sub

        Catch ex As Exception
            ErModule = "UPA - FrmLog2 - CmdOK_click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the whole history check in four stages: reduce the file list XLHs to one file per
    ''' period, read and tally each file through Histtellen, roll declared figures up into employee
    ''' slot 0 and compare them per period with current data, then report and offer a restart. Every
    ''' error falls into the single handler at the end.
    ''' </summary>
    Public Sub Log2Actief()
        Try
            Dim xE As Integer, x As Integer, x1 As Integer, x3 As Integer, x9 As Integer
            ' XLHBewaard keeps the full list so it can be put back at the end; XLHSort gathers the
            ' chosen files in reverse order.
            Dim XLHBewaard(UBound(XLHs)) As String, XLHSort(UBound(XLHs)) As String
            Dim XLHstap As Integer
            ' One flag per period number read from a file name, for numbers 0 to 99.
            Dim XLHDaan(99) As Boolean
            Dim Xn As Integer
            Dim JaarcijferX As Integer
            Dim XLHlaatstePer As Integer
            Dim PerKlopt As Boolean
            Dim Logh As Boolean
            Dim LoghTV As Boolean()

            ' Fase is written before each stage, so the stage reached is held in shared state when
            ' the handler calls ErPres.
            Fase = 1
            Text = "Vorige aangiften " + Jaar + "  " + WgNaam

            Fase = 2
            ' LTe is the shared scratch line used for log entries throughout this method.
            LTe = "Inlezen gedane aangiften"
            LL.Items.Add(LTe)

            PB1.Minimum = 0
            ' The maximum allows one step per stored file, three per earlier period and six more;
            ' with 5 files and AangifteTijdvak 4 it is 5 + 9 + 6 = 20. Every increment below first
            ' checks Value < Maximum, so the bar stops at its top.
            PB1.Maximum = XLHlaatste + ((AangifteTijdvak - 1) * 3) + 6
            PB1.Value = 1

            Fase = 21
            '  Maak de bestandsnamenlijst

            For x = 1 To XLHlaatste
                ' The list is copied before XLHs is cleared.
                XLHBewaard(x) = XLHs(x)
            Next

            Fase = 23
            For x = 1 To 100
                ' Slots 1 to 100 are emptied so that after the rebuild XLHs holds only the chosen
                ' files.
                XLHs(x) = ""
            Next

            Fase = 241
            xE = 0
            ' Walking from the last name backwards means that, among names with the same period
            ' number, the one furthest down the list is kept.
            For x = XLHlaatste To 1 Step -1
                ErBnaam = XLHBewaard(x)
                LL.Items.Add(ErBnaam)
                Oude = XLHBewaard(x)
                JaarcijferX = ConvertToInt32(Oude)
                ' x1 becomes the 1-based position of the first marker found, trying TKP, PGB, PFZW
                ' and CAP in that order; the period number is searched only after that marker.
                x1 = InStr(XLHBewaard(x), "TKP")
                If x1 < 0 Then x1 = 20
                If x1 <= 0 Then
                    x1 = InStr(XLHBewaard(x), "PGB") : If x1 < 0 Then x1 = 20
                End If
                If x1 <= 0 Then
                    x1 = InStr(XLHBewaard(x), "PFZW") : If x1 < 0 Then x1 = 20
                End If
                If x1 <= 0 Then
                    x1 = InStr(XLHBewaard(x), "CAP") : If x1 < 0 Then x1 = 20
                End If
                ' x3 and x9 are the 1-based positions of the first P and first T found from three
                ' characters past the marker. Because Substring counts from 0, Substring(x3, x9 -
                ' x3 - 1) takes exactly the characters between them: with P at position 10 and T
                ' at 13 it returns positions 11 and 12.
                x3 = InStr(x1 + 3, XLHBewaard(x), "P")
                x9 = InStr(x1 + 3, XLHBewaard(x), "T")
                JaarcijferX = ConvertToInt32(XLHBewaard(x).Substring(x3, x9 - x3 - 1))
                ' Numbers 14 to 59 are shifted down by 40, so a name carrying 45 counts as period
                ' number 5; numbers up to 13 are used unchanged.
                If JaarcijferX > 13 And JaarcijferX < 60 Then
                    JaarcijferX = JaarcijferX - 40
                End If
                ' Only the first file met for each period number is kept, counted by xE into
                ' XLHSort.
                If Not XLHDaan(JaarcijferX) Then
                    XLHDaan(JaarcijferX) = True : ' Deze naam is er twee
                    xE = xE + 1
                    XLHSort(xE) = XLHBewaard(x)
                End If
            Next
            XLHstap = xE
            Fase = 293
            x = 0 : xE = 0
            ' Reversing XLHSort restores the original list order in XLHs(1) to XLHs(XLHstap).
            For x = XLHstap To 1 Step -1
                ' keer de bestandsnamen weer om
                xE = xE + 1
                XLHs(xE) = XLHSort(x)
            Next
            ' The kept, reordered names are written to the log.
            LL.Items.Add("Sortering")
            For Xn = 1 To XLHstap
                LL.Items.Add(XLHs(Xn))
            Next
            Fase = 295

            Fase = 4
            ' Each kept file is handled in turn; Xnr mirrors the loop counter in shared state.
            For Xn = 1 To XLHstap
                Xnr = Xn

                FN = FreeFile()
                ' The full path is the base folder, the employer number folder and the file name,
                ' also kept in ErBnaam as the item being worked on.
                ErBnaam = Pad + WgNr + "\" + XLHs(Xnr)

                If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
                Me.Refresh()
                ' LeesXML loads the file into the shared line array Ber. Every ZoekInX call below
                ' returns a line index into Ber, and each value is cut out as Mid(Ber(n), P1, P2 -
                ' P1), so the code relies on ZoekInX leaving P1 and P2 around the found element's
                ' text.
                LeesXML(ErBnaam, False, False)

                Fase = 5
                Logh = False


                ' The root tag must appear within the first three lines; otherwise the file is
                ' only logged and nothing is tallied from it.
                xE = ZoekInX("<PensioenAangifte", 1, 3)
                If xE = 0 Then Logh = True
                If Logh Then
                    ' LogH is niet redelijk
                    LTe = "Ramp: Geen uniformepensioenaangifte in xml bestand."
                    LL.Items.Add(LTe)
                Else
                    ' TA1 and TA2 bound the declaration, and every search for income relations
                    ' below stays inside this range.
                    TA1 = ZoekInX("<PensioenAangifte", 1, BerLaatste)
                    TA2 = ZoekInX("</PensioenAangifte>", TA1, BerLaatste)
                    ' A missing opening or closing tag also leaves the file untallied.
                    If TA1 = 0 Or TA2 = 0 Then
                        LTe = "GEEN ELEMENT PensioenAangifte GEVONDEN."
                        LL.Items.Add(LTe)
                    Else
                        Fase = 8
                        Z1 = ZoekInX("<DatAanvTv>", TA1, 25)
                        If Z1 = 0 Then LL.Items.Add("GEEN ELEMENT DatAanvTv GEVONDEN.") : Continue For
                        Dim AggVanTV As String = Mid(Ber(Z1), P1, P2 - P1)
                        Z2 = ZoekInX("<DatEindTv>", TA1, 25)
                        If Z2 = 0 Then LL.Items.Add("GEEN ELEMENT DatEindTv GEVONDEN.") : Continue For
                        Dim AggTotTV As String = Mid(Ber(Z2), P1, P2 - P1)

                        PerX = 99
                        Fase = 9
                        ' Picks the first of the 13 LaTV periods whose start is on or before the
                        ' declared start and whose end is on or after the declared end.
                        ' DateDiff("d", a, b) >= 0 means b is not earlier than a, so a declaration
                        ' from day 1 to day 28 of a month fits a LaTV period covering that whole
                        ' month.
                        For x = 0 To 12
                            Fase = 901
                            ' Periods without two valid dates in LaTV are skipped.
                            If IsDatum(LaTV(x, 0)) And IsDatum(LaTV(x, 1)) Then   'is er een periode
                                Fase = 902
                                If DateDiff("d", CDatum(LaTV(x, 0), "00/00/0000"), CDatum(AggVanTV, "00/00/0000"), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 0 Then
                                    ' Begindatum aggtotm
                                    Fase = 903
                                    Fase = 904
                                    If DateDiff("d", CDatum(AggTotTV, "00/00/0000"), CDatum(LaTV(x, 1), "00/00/0000"), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 0 Then
                                        ' Eind datum 
                                        Fase = 905
                                        PerX = x
                                        Exit For
                                    End If
                                End If
                            End If
                        Next x

                        Fase = 97
                        ' 99 is the not-found marker; a file whose dates fit no period is fatal
                        ' and ends the file loop, so the remaining files are not read.
                        If PerX = 99 Then
                            LTe = "FATAAL: PERIODE KLOPT NIET:  Van " + AggVanTV + " tot " + AggTotTV
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Exit For
                        End If

                        Fase = 99
                        ' PerX counts from 0, the log shows periods counted from 1.
                        LTe = "Periode " + DoubleToString(PerX + 1) + " Van " + LaTV(PerX, 0) + " tot " + LaTV(PerX, 1)
                        LL.Items.Add("")
                        LL.Items.Add(LTe)
                        Fase = 10

                        'Als de periode x Is dan doen we de gedane perX aangifte
                        If PerX = 5 Then Fase = 10

                        ' Only periods before the current one are tallied; a file for the current
                        ' or a later period is listed but not counted.
                        If PerX < AangifteTijdvak Then

                            Fase = 20
                            ' Each pass handles one InkomstenverhoudingInitieel block. Z2 is moved
                            ' to that block's closing tag, so the next search starts after it; the
                            ' loop ends when no further opening tag is found before TA2.
                            Do
                                ' Zoek de volgende werknemersgegevens
                                ErBnaam = Z2.ToString + "   " + TA2.ToString
                                Z1 = ZoekInX("<InkomstenverhoudingInitieel>", Z2, TA2)
                                Fase = 3200
                                If Z1 > 0 Then
                                    Z2 = ZoekInX("</InkomstenverhoudingInitieel>", Z1, TA2)
                                    Fase = 3203
                                    If Z2 > 0 Then

                                        Fase = 3204
                                        Fase = 3224
                                        ' ZoekSofi keeps the raw line for the messages below.
                                        Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                                        ZoekSofi = Ber(Z3)
                                        If Z3 > 0 Then
                                            EmpX = 0 : EmpY = 0 : EmpZ = 0
                                            ' Scans SofiDex 1 to 9999 for the declared SofiNr with
                                            ' dots removed, against each stored value padded or
                                            ' cut to nine characters. The first matching index
                                            ' whose block also has a PersNr decides: if the PersNr
                                            ' equals that index, the index is taken, otherwise the
                                            ' declared PersNr is used, and the scan stops.
                                            For x = 1 To 9999
                                                If x = 41 Then Oude = ""
                                                If Strings.Left(SofiDex(x) + "          ", 9) = PuntenWeg(Mid(Ber(Z3), P1, P2 - P1)) Then

                                                    ' werknemer gevonden kijk of het in dit tijdvak ook op het juiste pers nummer is
                                                    Fase = 3170
                                                    Z4 = ZoekInX("PersNr", Z1, Z2)
                                                    If Z4 > 0 Then
                                                        Fase = 3171
                                                        Dim X5 As Integer = CInt(Mid(Ber(Z4), P1, P2 - P1))
                                                        ' The chosen number fills the first free slot of
                                                        ' EmpX, EmpY and EmpZ in that order.
                                                        If X5 = x Then
                                                            'no change
                                                            If EmpX = 0 Then
                                                                EmpX = x
                                                            ElseIf EmpY = 0 Then
                                                                EmpY = x
                                                            Else
                                                                EmpZ = x  ' should never happen
                                                            End If

                                                        Else
                                                            'soFiNr
                                                            Fase = 3175
                                                            If EmpX = 0 Then
                                                                EmpX = X5
                                                            ElseIf EmpY = 0 Then
                                                                EmpY = X5
                                                            Else
                                                                EmpZ = X5  ' should never happen
                                                            End If
                                                        End If
                                                        Exit For
                                                    End If
                                                End If
                                            Next
                                            Fase = 3236
                                            ' No employee matched, so the run becomes fatal. When
                                            ' the block still carries a personeelsnummer, it is
                                            ' handed to Histtellen under the number 9998.
                                            If EmpX = 0 Then
                                                ' EmpX is nog steeds 0, dus BSN is niet teruggevonden
                                                ' Kan alleen ontstaan bij BSN negatief verklaren.
                                                MessKop = "BSN"
                                                MessBody = "BSN " + ZoekSofi
                                                MessBody += " is aangegeven in periode "
                                                MessBody += (PerX + 1).ToString
                                                MessBody += " maar niet gevonden bij huidige werknemers."
                                                MessBody += vbCr
                                                MessBody += "De aangifte van dat tijdvak moet overnieuw gemaakt worden en u dient dit BSN handmatig in te trekken."
                                                MessBody += vbCr
                                                MessBody += "Klik op Help."
                                                LL.Items.Add(MessBody)
                                                MessageBox.Show(Me, MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing, "https://support.example/kennisbank/intrekken-in-upa-aangifte")
                                                ' The run is marked fatal before any tally of this
                                                ' block, whatever Histtellen does with it
                                                ' afterwards.
                                                FataalFout = True
                                                Z3 = ZoekInX("<personeelsnummer>", Z1, Z2)
                                                If Z3 > 0 Then
                                                    'hier is een nieuwe werknemer opgevoerd en PersNr meegegeven
                                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                    EmpX = 9998 : Oude = "GEEN LOGISAL WERKNEMER " + Oude + " GEZET OP 9998"
                                                    LL.Items.Add(Oude)
                                                    Histtellen()
                                                End If
                                            Else
                                                'once again
                                                Fase = 3251
                                                ' A candidate in EmpZ or EmpY replaces EmpX when the
                                                ' last four characters of its SofiDex entry equal
                                                ' the last four characters of the declared PersNr
                                                ' with dots removed; EmpY is tested last, so it wins
                                                ' when both match.
                                                If EmpZ > 0 Then
                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                    If Z3 > 0 Then
                                                        If Strings.Right(SofiDex(EmpZ), 4) = PuntenWeg(Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4)) Then
                                                            EmpX = EmpZ
                                                        End If
                                                    End If
                                                End If
                                                If EmpY > 0 Then
                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                    If Z3 > 0 Then
                                                        If Strings.Right(SofiDex(EmpY), 4) = PuntenWeg(Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4)) Then
                                                            EmpX = EmpY
                                                        End If
                                                    End If
                                                End If
                                                ' nu hebben we de werknemerindex gevonden.
                                                Fase = 2017
                                                ErBnaam = EmpX.ToString
                                                ' In-service check: the current start date lies
                                                ' after the end of period PerX. If the current
                                                ' figures for that period (wage, insured wage,
                                                ' travel, special-rate wage and hours) sum to
                                                ' non-zero, the user may stop, which ends the
                                                ' program; with a zero sum the run is marked fatal
                                                ' instead.
                                                If IsDate(DIDEmp(EmpX)) Then
                                                    If CDatum(DIDEmp(EmpX), "00/00/0000") > CDatum(LaTV(PerX, 1), "00/00/0000") Then
                                                        If LnLbPh(1, EmpX, PerX) + LnSV(1, EmpX, PerX) + Reisk(1, EmpX, PerX) +
                                                        LnTabBB(1, EmpX, PerX) + AantVerlU(1, EmpX, PerX) <> 0 Then
                                                            ' De gevonden werknemer stond nog niet bij de aangifte van toen 
                                                            Fase = 20172
                                                            MessBody = "8147: Werknemer " + EmpX.ToString + " is in tijdvak " + (PerX + 1).ToString + " niet in dienst maar er is wel iets aangegeven. "
                                                            MessBody += vbCr
                                                            MessBody += "Advies is stoppen met de aangifte en datum in dienst of boeking aanpassen."
                                                            MessBody += vbCr
                                                            MessBody += "Wilt u stoppen?"
                                                            MessKop = "Let op: Niet in dienst"
                                                            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                                            If Antw = DialogResult.Yes Then
                                                                Me.Close()
                                                                End
                                                            End If
                                                        Else
                                                            ' De gevonden werknemer staat sinds dit tijdvak nog niet bij te huidige administratie
                                                            ' tot nu is er geen boeking aangegeven
                                                            Fase = 20173
                                                            LL.Items.Add("")
                                                            LTe = "FOUT 8152: Werknemer " + EmpX.ToString + " Datum in dienst NA per " + (PerX + 1).ToString + " maar in die periode wel aangegeven."
                                                            LL.Items.Add(LTe)
                                                            LL.Items.Add("")
                                                            MessKop = "Niet in dienst"
                                                            MessBody = LTe
                                                            MessBody += vbCr
                                                            MessBody += "U dient dat tijdvak eerst opnieuw aan te geven."
                                                            FataalFout = True
                                                            MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)

                                                        End If
                                                    End If
                                                End If
                                                ' Out-of-service check: a current end date before
                                                ' the start of period PerX, while the current
                                                ' figures for that period sum to zero, is fatal
                                                ' because the employee still appears in that
                                                ' period's file.
                                                Fase = 20174
                                                ErBnaam = EmpX.ToString
                                                ' Als Dat niet is gebeurd zal de splitsing zijn gedaan

                                                If IsDate(DUDEmp(EmpX)) Then
                                                    If CDatum(DUDEmp(EmpX), "00/00/0000") < CDatum(LaTV(PerX, 0), "00/00/0000") Then

                                                        If LnLbPh(1, EmpX, PerX) + LnSV(1, EmpX, PerX) + Reisk(1, EmpX, PerX) +
                                                        LnTabBB(1, EmpX, PerX) + AantVerlU(1, EmpX, PerX) = 0 Then
                                                            ' De gevonden werknemer staat nog niet uit dienst en is dat ook nooit aangegeven
                                                            ' tot nu is er geen boeking aangegeven
                                                            Fase = 20175
                                                            LL.Items.Add("")
                                                            LTe = "FOUT 8154: Werknemer " + EmpX.ToString + " Datum uit dienst VOOR per " + (PerX + 1).ToString + " maar in die periode wel aangegeven."
                                                            LL.Items.Add(LTe)
                                                            LL.Items.Add("")
                                                            MessKop = "Niet in dienst"
                                                            MessBody = LTe
                                                            MessBody += vbCr
                                                            MessBody += "U dient dat tijdvak eerst opnieuw aan te geven."
                                                            FataalFout = True
                                                            MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                        End If
                                                    End If
                                                End If
                                                Fase = 2019
                                                Dim NumIV As String
                                                ' The declared NumIV is compared by value with the
                                                ' four characters at offset 17 of DivCod, so leading
                                                ' zeros do not matter: 0002 and 2 are equal. DivCod
                                                ' values shorter than 21 characters are not checked.
                                                Z3 = ZoekInX("<NumIV>", Z1, Z2)
                                                If Z3 > 0 Then
                                                    NumIV = Mid(Ber(Z3), P1, P2 - P1)
                                                    Fase = 20191
                                                    If DivCod(1, EmpX, PerX) <> Nothing Then
                                                        Fase = 20192
                                                        If DivCod(1, EmpX, PerX).Length >= 21 Then
                                                            Fase = 20193
                                                            If Val(NumIV) <> Val(DivCod(1, EmpX, PerX).Substring(17, 4)) Then
                                                                Fase = 20194
                                                                Z4 = ZoekInX("PersNr", Z1, Z2)
                                                                If Z4 > 0 Then
                                                                    If CInt(Mid(Ber(Z4), P1, P2 - P1)) <> EmpX Then Fase = 123
                                                                End If
                                                                LL.Items.Add("")
                                                                LTe = "FOUT 0036: Periode " + (PerX + 1).ToString + " Emp " + EmpX.ToString + " NumIV is " + DivCod(1, EmpX, PerX).Substring(17, 4)
                                                                LTe += ". Aangegeven is " + NumIV
                                                                LL.Items.Add(LTe)
                                                                LL.Items.Add("")
                                                                MessKop = "NumIV is gewijzigd of BSN is gewijzigd"
                                                                MessBody = LTe
                                                                MessBody += vbCr
                                                                MessBody += "U dient dat tijdvak eerst opnieuw aan te geven."
                                                                FataalFout = True
                                                                MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)

                                                            End If

                                                        End If
                                                    End If
                                                End If
                                                Fase = 20199
                                                Dim soFiNr As String
                                                ' The declared SofiNr must equal the start of the
                                                ' current SofiDex entry of the same length; any
                                                ' difference is fatal.
                                                Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                                                If Z3 > 0 Then
                                                    If Not IsNothing(SofiDex(EmpX)) Then
                                                        soFiNr = Mid(Ber(Z3), P1, P2 - P1)
                                                        If soFiNr <> SofiDex(EmpX).Substring(0, soFiNr.Length) Then
                                                            LL.Items.Add("")
                                                            LTe = "FOUT 8076: Periode " + (PerX + 1).ToString + " Emp " + EmpX.ToString + " BSN is " + SofiDex(EmpX).Substring(0, soFiNr.Length)
                                                            LTe += ". Aangegeven is " + soFiNr
                                                            LL.Items.Add(LTe)
                                                            LL.Items.Add("")
                                                            MessKop = "BSN fout"
                                                            MessBody = LTe
                                                            MessBody += vbCr
                                                            MessBody += "U dient boeking of aangifte te corrigeren."
                                                            FataalFout = True
                                                            MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                        End If
                                                    End If
                                                End If
                                                Fase = 3277
                                                ' EmpsDone marks the employee as found in the
                                                ' history.
                                                EmpsDone(EmpX) = True
                                                ' Adding 10000 and keeping the last four characters
                                                ' pads the employee number, so employee 7 shows as
                                                ' 0007.
                                                LTe = ZoekSofi + " = " + SofiDex(EmpX) + " = " + Strings.Right(DoubleToString(10000 + EmpX), 4)
                                                LL.Items.Add(LTe)

                                                Me.Refresh()
                                                Fase = 22

                                                ' Tallies this block for EmpX and PerX while Z1 and
                                                ' Z2 still bound it.
                                                Histtellen()
                                            End If
                                        Else
                                            Fase = 3281
                                            ' Without a SofiNr the employee comes from
                                            ' personeelsnummer, or from PersNr when that tag is
                                            ' absent.
                                            Z3 = ZoekInX("<personeelsnummer>", Z1, Z2)
                                            ' AlleenPersNr
                                            If Z3 = 0 Then Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                            If Z3 > 0 Then
                                                Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                Fase = 3301
                                                ' Only values 1 to 999 are taken as employee
                                                ' numbers; anything else, and a missing tag, is
                                                ' handed on as 9998.
                                                If Val(Oude) > 0 And Val(Oude) < 1000 Then
                                                    EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                    Oude = "Gevonden PersNr = " + Oude
                                                    LL.Items.Add(Oude)
                                                    ' Here EmpX is the number from the file itself, with
                                                    ' no check against SofiDex.
                                                    EmpsDone(EmpX) = True
                                                    Histtellen()
                                                Else
                                                    EmpX = 9998 : Oude = "GEEN LOGISAL WERKNEMER " + Oude + " GEZET OP 9998"
                                                    LL.Items.Add(Oude)
                                                    Histtellen()
                                                End If
                                            Else
                                                EmpX = 9998 : Oude = "GEEN LOGISAL WERKNEMER " + Oude + " GEZET OP 9998"
                                                LL.Items.Add(Oude)
                                                Histtellen()
                                            End If

                                        End If
                                    End If
                                End If
                            Loop Until Z1 = 0

                        End If
                    End If
                End If
                ' Scrolls the log to its newest line after each file.
                LL.SelectedIndex = (LL.Items.Count - 1)
            Next Xn

            ' Restores XLHs to the list saved at the start, undoing the filtering above.
            For x = 1 To XLHlaatste
                ' Vorige sort draaien
                XLHs(x) = XLHBewaard(x)
            Next

            Dim Tvr As Integer
            ' Adds the declared hours of employee slots 0 to EmpLaatste into slot 0 for each
            ' period up to and including AangifteTijdvak; the comparison below reads only slot 0.
            For Tvr = 0 To AangifteTijdvak
                For Xn = 0 To EmpLaatste
                    AantVerlU(0, 0, Tvr) += AantVerlU(0, Xn, Tvr)
                Next
            Next

            Fase = 70
            If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
            Me.Refresh()

            Fase = 72
            Oude = ""

            ' Same roll-up for declared premiums per product code: PA(code, 0, 0, period) becomes
            ' the declared total that is compared with the current total PA(code, 1, 0, period).
            For x = 0 To PCodelaatste
                For Xn = 0 To EmpLaatste
                    For Tvr = 0 To AangifteTijdvak
                        PA(x, 0, 0, Tvr) += PA(x, 0, Xn, Tvr)
                    Next
                Next
            Next

            Fase = 76
            Fase = 78
            Me.Refresh()

            Dim FoutenGevonden As Boolean


            ' One flag per period index, 0 to 13.
            LoghTV = New Boolean(13) {}

            Fase = 80

            ' Checks each earlier period. A period marked 4 will be declared again in full, so the
            ' employee and premium checks are skipped for it; the hours check after that If still
            ' runs.
            For Xn = 0 To AangifteTijdvak - 1
                Xnr = Xn
                If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1

                If TeKorrigerenTV(Xnr) = 4 Then
                    ' 4 Alles opnieuw>
                    LTe = "Periode " + IntegerToString(Xnr + 1) + " wordt op uw verzoek geheel opnieuw aangegeven."
                Else
                    LoghTV(Xnr) = False
                    For Wn As Integer = 1 To 9999
                        ' Only employees with a current birth date are checked.
                        If Not GebdatEmp(Wn) = "" Then

                            ' Hier corrigeren:
                            ' Op het gaatje moet gecontroleerd worden of de tijdvak gegevens wel gelijk zijn.
                            ' LO/LW/empdat?/Mutkode?/DatUitDienst/AlgUitkPcod


                            ' Hier controleren op persoonsgegevens 
                            ' geboortedatum, Datumindienst, Tot N wijzigen.

                            Fase = 8000
                            ' Controleer of de geboortedatum is gewijzigd.
                            If Not GebdatAgg(Wn, Xnr) = GebdatEmp(Wn) And Not GebdatAgg(Wn, Xnr) = "" Then
                                ' Gewijzigd
                                TeKorrigerenTV(Xnr) = 1
                                ' Reached when the declared birth date is present and differs from
                                ' the current one; the period is marked 1 and the run becomes
                                ' fatal.
                                LTe = "8000: Periode " + (Xnr + 1).ToString
                                LTe += " Emp " + Wn.ToString + " Gebdat nu " + GebdatEmp(Wn) + " Aangegeven: " + GebdatAgg(Wn, Xnr)
                                LL.Items.Add(LTe)
                                MessBody = "Fout " + LTe
                                MessBody += vbCr + "U dient dat tijdvak eerst opnieuw aan te geven."
                                FataalFout = True
                                MessageBox.Show(MessBody, "Geboortedatum gewijzigd.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                            ' Als je dit deed en het gaat aan de hand van wie er in dienst is gekijken moet LogiSal het tijdvak geheel opnieuw aangeven
                            ' Controleer of de Datum in dienst is gewijzigd
                            Fase = 8100
                            ' Same rule for the in-service date: a present declared value that
                            ' differs from the current one marks the period and is fatal.
                            If Not DIDAgg(Wn, Xnr) = DIDEmp(Wn) And Not DIDAgg(Wn, Xnr) = "" Then
                                ' Gewijzigd
                                TeKorrigerenTV(Xnr) = 1
                                LTe = "8100: Periode " + (Xnr + 1).ToString
                                LTe += " Emp " + Wn.ToString + " Datum in dienst nu " + DIDEmp(Wn) + " Aangegeven: " + DIDAgg(Wn, Xnr)
                                LL.Items.Add(LTe)
                                MessBody = "Fout " + LTe
                                MessBody += vbCr + "U dient dat tijdvak eerst opnieuw aan te geven."
                                FataalFout = True
                                MessageBox.Show(MessBody, "Datum in dienst gewijzigd.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            ' Out-of-service checks. With a current end date, the outer test (And
                            ' binds before Or) holds when that date is after the period start and
                            ' not after its end, or when it is before the period end; the inner
                            ' test keeps only the first case.
                            Fase = 8200

                            ' Als dit gewijzigd is moet het tijdperk gecorrigeerd worden
                            ' De uit dienst datum kan gevuld zijn of niet
                            If IsDatum(DUDEmp(Wn)) Then
                                Fase = 8210
                                ' With a period from day 1 to day 31, an end date on day 15 passes
                                ' both tests, a date before day 1 passes only the outer test and
                                ' triggers nothing, and a date after day 31 goes to the Else
                                ' branch.
                                If DateDiff("d", CDatum(LaTV(Xnr, 0), "00/00/0000"), CDatum(DUDEmp(Wn), "00/00/0000"), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 And DateDiff("d", CDatum(LaTV(Xnr, 1), "00/00/0000"), CDatum(DUDEmp(Wn), "00/00/0000"), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) <= 0 Or
                                DateDiff("d", CDatum(DUDEmp(Wn), "00/00/0000"), CDatum(LaTV(Xnr, 1), "00/00/0000"), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                                    ' De uitdienstdatum ligt IN HET TIJDVAK
                                    ' de uit dienst datum ligt VOOR IN DIT TIJDVAK of NA HET TIJDVAK
                                    If Xnr > 0 Then Fase = 123
                                    If DateDiff("d", CDatum(LaTV(Xnr, 0), "00/00/0000"), CDatum(DUDEmp(Wn), "00/00/0000"), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 And DateDiff("d", CDatum(LaTV(Xnr, 1), "00/00/0000"), CDatum(DUDEmp(Wn), "00/00/0000"), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) <= 0 Then
                                        Fase = 8200
                                        ' Inside the period, a declared end date that differs from
                                        ' the current one is fatal, but only when the employee
                                        ' appeared in that period's file, shown by a non-empty
                                        ' declared birth date.
                                        If Not DUDAgg(Wn, Xnr) = DUDEmp(Wn) And Not GebdatAgg(Wn, Xnr) = "" Then
                                            ' Uit dienst datum gewijzigd, los je zelf op
                                            TeKorrigerenTV(Xnr) = 1
                                            LL.Items.Add("")
                                            LTe = "FOUT 8200: Periode " + (Xnr + 1).ToString + " Emp " + Wn.ToString + ". Datum uit dienst nu " + DUDEmp(Wn) + " Aangegeven: " + DUDAgg(Wn, Xnr)
                                            LL.Items.Add(LTe)
                                            LL.Items.Add("")
                                            MessBody = LTe
                                            MessBody += vbCr + "U dient dat tijdvak eerst opnieuw aan te geven."
                                            FataalFout = True
                                            MessageBox.Show(MessBody, "Datum UIT dienst gewijzigd.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End If
                                    End If
                                Else
                                    Fase = 8300
                                    ' The current end date lies after the period: any declared end
                                    ' date for an employee who appeared in the file is fatal.
                                    If IsDate(DUDAgg(Wn, Xnr)) And Not GebdatAgg(Wn, Xnr) = "" Then
                                        ' uit dienst datum ingevuld is Niet gewijzigd, los je zelf op
                                        ' de Uit dienst datum van voor het tijdvak en erna is gewijzigd.
                                        TeKorrigerenTV(Xnr) = 1
                                        LL.Items.Add("")
                                        LTe = "FOUT 8300: Periode " + (Xnr + 1).ToString + " Emp " + Wn.ToString + ". Datum uit dienst nu " + DUDEmp(Wn) + " Aangegeven: " + DUDAgg(Wn, Xnr)
                                        LL.Items.Add(LTe)
                                        LL.Items.Add("")
                                        MessBody = LTe
                                        MessBody += vbCr + "U dient dat tijdvak eerst opnieuw aan te geven."
                                        FataalFout = True
                                        MessageBox.Show(MessBody, "Datum UIT dienst gewijzigd.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Else
                                        Fase = 8320
                                        ' Otherwise, an employee missing from the file but hired
                                        ' before the period end should have been declared, which
                                        ' is fatal.
                                        If Not EmpAgg(Wn, Xnr) Then
                                            Fase = 8530
                                            If DateDiff("d", LaTV(Xnr, 1), DIDEmp(Wn), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                                                ' De werknemer stond niet in de oude aangifte maar HIJ IS VOOR DAT TIJDVAK aangenomen, voeg toe
                                                ' Niet correct aangegeven, los je zelf op
                                                TeKorrigerenTV(Xnr) = 1
                                                LL.Items.Add("")
                                                LTe = "FOUT 8530: Periode " + (Xnr + 1).ToString + " Emp " + Wn.ToString + "= niet aangegeven maar dat moet nu wel."
                                                LL.Items.Add(LTe)
                                                LL.Items.Add("")
                                                MessBody = LTe
                                                MessBody += vbCr + "U dient dat tijdvak eerst opnieuw aan te geven."
                                                FataalFout = True
                                                MessageBox.Show(MessBody, "Datum UIT dienst gewijzigd.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            End If
                                        End If
                                    End If
                                End If
                            Else
                                Fase = 8500
                                ' No current end date: a declared date of full length, ten
                                ' characters as dd/mm/yyyy, is fatal.
                                If DUDAgg(Wn, Xnr).Length = 10 Then
                                    Fase = 8510
                                    ' Niet correct aangegeven, los je zelf op
                                    TeKorrigerenTV(Xnr) = 1
                                    LL.Items.Add("")
                                    LTe = "FOUT 8510: Periode " + (Xnr + 1).ToString + " Emp " + Wn.ToString + ". Datum uit dienst nu is niet ingevuld.  Aangegeven: " + DUDAgg(Wn, Xnr)
                                    LL.Items.Add(LTe)
                                    LL.Items.Add("")
                                    MessBody = LTe
                                    MessBody += vbCr + "U dient dat tijdvak eerst opnieuw aan te gevenen."
                                    FataalFout = True
                                    MessageBox.Show(MessBody, "Datum UIT dienst gewijzigd.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    Fase = 8520
                                    ' No end date on either side: only an employee absent from the
                                    ' file yet hired before the period end is reported.
                                    If EmpAgg(Wn, Xnr) Then
                                        ' Was wel aangenomen , niet uit dienst nu , - niets aan de hand.
                                    Else
                                        Fase = 8530
                                        If DateDiff("d", LaTV(Xnr, 1), DIDEmp(Wn), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                                            ' De werknemer stond niet in de oude aangifte maar HIJ IS VOOR DAT TIJDVAK aangenomen, voeg toe
                                            ' Niet correct aangegeven, los je zelf op
                                            TeKorrigerenTV(Xnr) = 1
                                            LL.Items.Add("")
                                            LTe = "FOUT 8530: Periode " + (Xnr + 1).ToString + " Emp " + Wn.ToString + "= niet aangegeven maar dat moet nu wel. Correctie."
                                            LL.Items.Add(LTe)
                                            LL.Items.Add("")
                                            MessBody = LTe
                                            MessBody += vbCr + "U dient dat tijdvak eerst opnieuw aan te geven."
                                            FataalFout = True
                                            MessageBox.Show(MessBody, "Datum UIT dienst gewijzigd.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End If
                                    End If
                                End If
                                Fase = 8998
                            End If

                        End If


                        Fase = 8999
                    Next

                    ' Als er niets is aangegeven en ook niets gevonden dan moeten we niks checken
                    If TeKorrigerenTV(Xnr) = 1 Then
                        ' LoghTV records which periods these employee checks marked for
                        ' correction.
                        LoghTV(Xnr) = True : ' Deze alweer fout
                    End If

                    Fase = 82

                    LL.Items.Add("Periode " + IntegerToString(Xnr + 1))

                    ' A premium total that differs by more than 0.05 between current and declared
                    ' marks the period: 100.00 against 100.04 passes, 100.00 against 100.06 does
                    ' not.
                    For x = 0 To PCodelaatste
                        If Math.Abs(PA(x, 1, 0, Xnr) - PA(x, 0, 0, Xnr)) > 0.05 Then
                            ' en er zijn verschillen
                            TeKorrigerenTV(Xnr) = 1
                            LTe = ProductCode(x) + " nu: " + DoubleToString(PA(x, 1, 0, Xnr)) + " Aangegeven: " + DoubleToString(PA(x, 0, 0, Xnr))
                            LL.Items.Add(LTe)
                        End If
                    Next

                End If

                ' Hours may differ by up to 1 before the period is marked.
                If Math.Abs(AantVerlU(1, 0, Xnr) - AantVerlU(0, 0, Xnr)) > 1 Then
                    ' en er zijn verschillen
                    TeKorrigerenTV(Xnr) = 1
                    LTe = "Per " + IntegerToString(Xnr + 1) + " AantVerlU nu " + DoubleToString(AantVerlU(1, 0, Xnr)) + " Aangegeven: " + DoubleToString(AantVerlU(0, 0, Xnr))
                    LL.Items.Add(LTe)
                End If

            Next Xn
            LL.SelectedIndex = (LL.Items.Count - 1)

            Fase = 92

            ' Lists every earlier period with any mark, including 4.
            For Xn = 0 To AangifteTijdvak - 1

                If TeKorrigerenTV(Xn) > 0 Then
                    ' Verschil gevonden, maak hierom afdruk
                    'helaas is de cijfermatige vergelijking wel slechter
                    LTe = "Verschil(len) gevonden in tijdvak " + LaTV(Xn, 0) + " tm " + LaTV(Xn, 1)
                    LL.Items.Add(LTe)
                End If
            Next

            ' Toon alle verschillen en bied aan deze tijdvakken toch opnieuw in te dienen. Dat traject wordt dan opnieuw ingegaan
            Fase = 94
            Dim VerschilGevonden As Boolean = False
            ' Periods marked 1 to 3 need a new declaration. Unless the run is already fatal, the
            ' user is offered to stop; on Yes all shared variables are reset, the earlier forms
            ' and this one are closed and the employer choice form is shown again, so the flow
            ' starts over.
            For Xn = 0 To AangifteTijdvak - 1
                If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
                Me.Refresh()
                If TeKorrigerenTV(Xn) > 0 And TeKorrigerenTV(Xn) < 4 Then
                    LTe = "Van tijdvak " + LaTV(Xn, 0) + " tm " + LaTV(Xn, 1) + " dient u een nieuwe aangifte in te dienen."
                    LL.Items.Add(LTe)
                    Me.Refresh()
                    VerschilGevonden = True
                    If Not FataalFout Then
                        Oude = "LogiSal heeft een verschil gevonden in tijdvak " + LaTV(Xn, 0) + " t/m " + LaTV(Xn, 1)
                        Oude += vbCr
                        Oude += "Het dringende advies is om dit tijdvak opnieuw in te dienen. Correcties worden vanaf 2014 niet meer meegenomen."
                        Oude += vbCr
                        Oude += "Wilt u stoppen en eerst voor dat tijdvak een nieuwe aangifte maken?"
                        MessKop = "Verschil gevonden"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If Antw = DialogResult.Yes Then
                            LL.Items.Clear()
                            LL.Items.Add("")
                            LL.Items.Add("MOMENT A.U.B.")
                            ' AllTheWay is cleared so the Shown handler does not continue on its
                            ' own in the next run.
                            AllTheWay = False
                            Me.Refresh()
                            AlleVarLeeg()
                            Frm2Log1.Close()
                            Frm0WgKies.Close()
                            Frm1Tijdvak.Close()
                            Me.Close()
                            Frm0WgKies.Show()
                            Exit Sub
                        End If
                    End If
                End If
            Next Xn

            ' Logged only when no period had a mark from 1 to 3.
            If Not VerschilGevonden Then LL.Items.Add("Geen verschillen in historie gevonden.")

            Fase = 98
            ' The bar is filled whatever number of steps actually ran.
            PB1.Value = PB1.Maximum
            LTe = "Klaar. Klik op Volgende."
            LL.Items.Add(LTe)
            LL.SelectedIndex = (LL.Items.Count - 1)

            Me.Refresh()

        Catch ex As Exception
            ErModule = "UPA - FrmLog2 - Sub Log2Actief" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Adds one income relation block, bounded by the shared Z1 and Z2, to the declared side (index
    ''' 0) of the history arrays for EmpX and PerX. Dates are stored by the employee number EmpX,
    ''' while premiums and hours are stored by xEmp, the position of EmpX in EmpDex.
    ''' </summary>
    Public Sub Histtellen()
        Try
            Dim ZtpN As Integer = 0
            Dim ZtpC As String = ""
            Fase = 631

            Dim xE As Integer
            Dim xEmp As Integer = 0
            Dim Tivrd As Integer = 0
            For Tivrd = 1 To EmpLaatste
                ' xEmp is the first position 1 to EmpLaatste whose EmpDex value equals EmpX by
                ' value; with no match the period must be declared again, the run is fatal and
                ' nothing is added.
                If Val(EmpDex(Tivrd)) = EmpX Then
                    xEmp = Tivrd
                    Exit For
                End If
            Next
            If xEmp = 0 Then
                LTe = "Werknemer " + EmpX.ToString + " niet gevonden in index. "
                LL.Items.Add(LTe)
                LL.Items.Add(".")
                LTe = "DOE DE AANGIFTE VAN PERIODE " + (PerX + 1).ToString + " OPNIEUW VOOR U MET DEZE PERIODE VERDER GAAT"
                LL.Items.Add(LTe)
                LL.Items.Add(".")
                FataalFout = True
                Exit Sub
            End If

            Fase = 1245
            ' Marks the employee as present in that period's file; the employee checks in
            ' Log2Actief read this flag.
            EmpAgg(EmpX, PerX) = True

            Fase = 1
            ' Dates are converted to dd/mm/yyyy by ConvDdNaarDdMmJjjj before being stored;
            ' Log2Actief compares them as strings with the current values.
            Z3 = ZoekInX("<Gebdat>", Z1, Z2)
            If Not Z3 = 0 Then
                GebdatAgg(EmpX, PerX) = ConvDdNaarDdMmJjjj(Mid(Ber(Z3), P1, P2 - P1))
            End If

            Fase = 11
            Z3 = ZoekInX("<DatAanv>", Z1, Z2)
            If Not Z3 = 0 Then
                DIDAgg(EmpX, PerX) = ConvDdNaarDdMmJjjj(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Fase = 12
            ' DatEind is looked for only in the four lines after the block start; when absent the
            ' stored value is cleared, which the length-10 test in Log2Actief depends on.
            Z3 = ZoekInX("<DatEind>", Z1, Z1 + 4)
            If Not Z3 = 0 Then
                DUDAgg(EmpX, PerX) = ConvDdNaarDdMmJjjj(Mid(Ber(Z3), P1, P2 - P1))
            Else
                DUDAgg(EmpX, PerX) = ""
            End If


            Fase = 635
            'Regelinggegevens tellen tot de laatste 
            Dim regX As Integer
            ' Walks every RegelingGegevens block in the relation. Each code is the fund code, a
            ' dash and RegKnmrk, plus a dash and RegVrnt when present; the premium goes to the
            ' first product code equal to or containing it, so a built code F-A also matches a
            ' product code F-A-2. regX moves eight lines past each block so the next search starts
            ' beyond it.
            regX = Z1
            Do
                Fase = 637
                Z3 = 0
                Z3 = ZoekInX("<RegelingGegevens>", regX, Z2)
                If Z3 > 0 Then
                    ' Regeling gegeven gevonden
                    Fase = 639
                    ' Tags inside a block are searched in short windows after its start: eight
                    ' lines for the scheme fields, ten for PremieTot and three for DatAanvRegGeg.
                    Z4 = ZoekInX("<RegKnmrk>", Z3 + 1, Z3 + 8)
                    ZtpC = UitvoerderFondscode + "-" + Mid(Ber(Z4), P1, P2 - P1)
                    Z4 = ZoekInX("<RegVrnt>", Z3 + 1, Z3 + 8)
                    If Z4 > 0 Then
                        ZtpC += "-" + Mid(Ber(Z4), P1, P2 - P1)
                    End If
                    Fase = 6392
                    ' En zoek Pensioenpremie totaal 
                    ' Premie Bedrijf 1 <PremieTot> 
                    For xE = 1 To PCodelaatste
                        Fase = 643

                        Dim InstrC As Integer = InStr(ProductCode(xE), ZtpC)
                        If ProductCode(xE) = ZtpC Or InstrC > 0 Then
                            'aantal verzekerd en premie
                            Z4 = ZoekInX("<PremieTot>", Z3 + 1, Z3 + 10)
                            ' Val reads the leading number of the text, so an empty PremieTot adds
                            ' 0.
                            PA(xE, 0, xEmp, PerX) += Val(Mid(Ber(Z4), P1, P2 - P1))
                            Z4 = ZoekInX("<DatAanvRegGeg>", Z3 + 1, Z3 + 3)
                            If Z4 > 0 Then
                                HistDdPvvAanvang(xE, EmpX) = Mid(Ber(Z4), P1, P2 - P1)
                                Oude = HistDdPvvAanvang(xE, ConvertToInt32(EmpDex(EmpX)))
                            End If
                            Exit For
                        End If
                    Next

                    Fase = 647

                    regX = Z3 + 8
                    Fase = 649
                    LL.Items.Add(ZtpC + " Wn " + EmpDex(xEmp) + " Per " + DoubleToString(PerX + 1) + " Prem " + DoubleToString(PA(xE, 0, xEmp, PerX)))
                End If
            Loop Until Z3 = 0
            ' Nu is het de beurt aan de werknemersgegevens
            ' AantVerlU
            Fase = 700
            Dim WerknemerX As Integer
            Dim verlX As Integer
            ' A second pass over the same block adds AantVerlU from each Werknemersgegevens group,
            ' looked up within 14 lines of its start, to the declared hours of xEmp for PerX.
            regX = Z1
            Do
                WerknemerX = 0 : verlX = 0
                WerknemerX = ZoekInX("<Werknemersgegevens>", regX, Z2)
                If WerknemerX > 0 Then
                    Fase = 710
                    verlX = ZoekInX("<AantVerlU>", WerknemerX + 1, WerknemerX + 14)
                    If verlX > 0 Then
                        AantVerlU(0, xEmp, PerX) += Val(Mid(Ber(verlX), P1, P2 - P1))
                    End If
                End If
                regX = WerknemerX + 8
            Loop Until Z5 = 0
        Catch ex As Exception
            ErModule = "UPA - FrmLog2 - Sub HistTellen" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Sets all declared (index 0) wage, contribution, allowance and hour figures of EmpX to zero
    ''' for period PerX and every earlier period.
    ''' </summary>
    Public Sub IntrekTellen()
        Try
            ' x1 is the period index, counting down to 0.
            For x1 = PerX To 0 Step -1 '' x1 is de tvkindex
                LnLbPh(0, EmpX, x1) = 0
                LnSV(0, EmpX, x1) = 0
                LnTabBB(0, EmpX, x1) = 0
                VakBsl(0, EmpX, x1) = 0
                ' OpgRchtVakbsl = Opgebouwde Rechten op vakantiebijslag
                OpgRchtVakbsl(0, EmpX, x1) = 0
                OpnAvwb(0, EmpX, x1) = 0
                VerstrAanv(0, EmpX, x1) = 0
                OpbAvwb(0, EmpX, x1) = 0
                LnInGld(0, EmpX, x1) = 0
                WrdLn(0, EmpX, x1) = 0
                LnOwrk(0, EmpX, x1) = 0
                IngLbPh(0, EmpX, x1) = 0
                BijdrZvw(0, EmpX, x1) = 0
                WghZvw(0, EmpX, x1) = 0
                Reisk(0, EmpX, x1) = 0
                AantSV(0, EmpX, x1) = 0
                AantVerlU(0, EmpX, x1) = 0
                UrenVerlof(0, EmpX, x1) = 0
            Next x1
        Catch ex As Exception
            ErModule = "UPA - FrmLog2 - Sub Intrektellen" : ErPres()
        End Try
    End Sub

    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try
            ' Passes False and a key of UPA plus the login name to SchrijfOpenModuleFix before
            ' quitting the application.
            SchrijfOpenModuleFix(False, ("UPA" + gebruiker.loginNaam))
            QuitApplication()

        Catch ex As Exception
            ErModule = "UPA - FrmLog2 - CmdX_Click" : ErPres()
        End Try
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' Goes back to the employer choice form after resetting the shared variables with
            ' AlleVarLeeg.
            Fase = 0 : ErBnaam = ""
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch Ex As Exception
            ErModule = "UPA - FrmLog2 - Button1_Click" : ErPres()
        End Try
    End Sub

    Private Sub Frm3Log2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' The Shown event may be raised more than once, so the flag keeps the history check to
            ' a single run.
            If Act2Gedaan Then Exit Sub
            Act2Gedaan = True

            PB1.Visible = True
            ToolStripStatusLabel1.Visible = False
            ' In an unattended run every button stays disabled while Log2Actief works; otherwise
            ' they are enabled from the start.
            If AllTheWay Then
                cmdOK.Enabled = False
                cmdX.Enabled = False
                Button1.Enabled = False
            Else
                cmdOK.Enabled = True
                cmdX.Enabled = True
                Button1.Enabled = True
            End If
            Log2Actief()
            Fase = 100
            ' Fatal findings block both the next step and the restart button; only the exit button
            ' is enabled again below.
            If FataalFout Then
                cmdOK.Enabled = False
                Button1.Enabled = False
                MessKop = "UPA stopt"
                MessBody = "Er zijn fatale fouten. U mag niet verder. Kijk in het logboek hieronder."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                cmdOK.Enabled = True
                ' In an unattended run without fatal errors the form proceeds as if OK had been
                ' clicked.
                If AllTheWay Then cmdOK_Click(sender, e)
            End If

            cmdX.Enabled = True

        Catch ex As Exception
            ErModule = "UPA - FrmLog2 - FrmLog2_Shown" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Reorders a yyyy-mm-dd text into dd/mm/yyyy by taking the last two characters, the two at
    ''' positions 6 and 7, and the first four, joined with slashes.
    ''' </summary>
    Function ConvDdNaarDdMmJjjj(ByVal Invoer As String) As String
        ConvDdNaarDdMmJjjj = ""
        Try
            ConvDdNaarDdMmJjjj = Strings.Right(Invoer, 2) + "/" + Mid(Invoer, 6, 2) + "/" + Strings.Left(Invoer, 4)
        Catch ex As Exception
            ErModule = "ModLA - Functie -  ConvDdNaarDdMmJjjj" : ErPres()
        End Try
    End Function
End Class
