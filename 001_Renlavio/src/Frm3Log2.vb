' Compares earlier filed returns with the current records and tells the user which earlier periods
' need a new return. On first activation, Log2Actief keeps one return file per period and reads
' each file. It maps each file to a period through the LaTV dates, finds the employee of each
' income relationship and hands that block to Histtellen, which adds the filed premiums per
' product code into PA. IntrekRubs and Histtellen read Z1, Z2, PerX and EmpX as Log2Actief leaves
' them, so they only make sense inside its per-block loop. Periods whose totals differ are flagged
' in TeKorrigerenTV, which cmdOK_Click checks before opening Frm4Afzender.
Option Explicit On
Imports System
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Reflection
Imports SelnoDor
Imports C1.C1Pdf

Public Class Frm3Log2
    ''' <summary>
    ''' Set on the first Activated event so the comparison runs only once, although Activated fires
    ''' every time the form regains focus.
    ''' </summary>
    Dim Act2Gedaan As Boolean


    Private Sub FrmLog2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            If Act2Gedaan = False Then
                Act2Gedaan = True
                PB1.Visible = True
                ToolStripStatusLabel1.Visible = False
                ' While AllTheWay is set, all three buttons stay disabled during the comparison so
                ' the user cannot close or move on halfway through.
                If AllTheWay = True Then
                    cmdOK.Enabled = False
                    cmdX.Enabled = False
                    Button1.Enabled = False
                Else
                    cmdOK.Enabled = True
                    cmdX.Enabled = True
                    Button1.Enabled = True
                End If
                ' Runs the whole comparison synchronously, so the button state below is decided
                ' only after every file has been read and FataalFout has its final value.
                Log2Actief()
                Fase = 100
                ' A fatal error leaves only cmdX usable, so the user can quit but not go on to the
                ' next form.
                If FataalFout = True Then
                    cmdOK.Enabled = False
                    Button1.Enabled = False
                    MessKop = "RENLAVIO stopt"
                    MessBody = "Er zijn fatale fouten. U mag niet verder. Kijk in het logboek hieronder."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    cmdOK.Enabled = True
                    ' In an automatic run the form moves on by itself as if Volgende were clicked.
                    ' Log2Actief clears AllTheWay when the user chooses to stop, so this call is
                    ' skipped in that case.
                    If AllTheWay = True Then
                        cmdOK_Click(sender, e)
                    End If
                End If
                cmdX.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "APGolp - FrmLog2 - FrmLog2_Activated"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Any way the form closes ends here, so the period increment made in FrmLog2_Load is undone
    ''' exactly once, whichever button closed it.
    ''' </summary>
    Private Sub FrmLog2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            Fase = 0
            ErBnaam = ""
            ' Mirrors the +1 in FrmLog2_Load. Without it, the shared AangifteTijdvak would stay
            ' one too high for the forms that follow.
            If JaarCorr = True Then
                AangifteTijdvak = AangifteTijdvak - 1
            End If


        Catch ex As Exception
            ErModule = "APGolp - FrmLog2 - FrmLog2_FormClosed"
            ErPres()
        Finally

        End Try
    End Sub


    Private Sub FrmLog2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            ' Either F1 or F2 opens helplink. SuppressKeyPress stops the key from also reaching
            ' the focused control.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Process.Start(helplink)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "APGolp - FrmLog2 - FrmLog2_KeyDown"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Sets the explanation text and, for a year correction, widens the period range before
    ''' Activated runs Log2Actief.
    ''' </summary>
    Private Sub FrmLog2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Try
                Me.BringToFront()
            Catch ex As Exception
            End Try
            Oude = "Nu wordt de data van voorgaande perioden vergeleken met de gedane aangiften."
            Oude += vbCr & "Als hier verschillen in geld aangetroffen worden dan is de administratie van het"
            Oude += vbCr & "betreffende tijdvak gewijzigd en zal LogiSal u voorstellen die periode opnieuw aan te geven."
            Oude += vbCr & "Als dit klaar is kijkt u naar hoofdletters in het logboek en klikt u op Volgende."
            label3.Text = Oude

            ' Log2Actief loops over periods 0 to AangifteTijdvak - 1. Raising the value by one
            ' adds the current period to that range. For example, 12 becomes 13, so the loops
            ' cover periods 0 to 12.
            If JaarCorr = True Then
                AangifteTijdvak = AangifteTijdvak + 1
            End If
        Catch ex As Exception
            ErModule = "APGolp - FrmLog2 - FrmLog2_load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The Volgende step. In a year correction it first checks that at least one period is marked
    ''' in TeKorrigerenTV.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            If JaarCorr = True Then
                Oude = "n"
                ' Scans all thirteen period slots, 0 to 12. Any value above zero counts, including
                ' 4, which marks a period the user asked to file again in full.
                For Xnr As Integer = 0 To 12
                    If TeKorrigerenTV(Xnr) > 0 Then Oude = "j"
                Next
                If Oude = "n" Then
                    Oude = "Er is niets te korrigeren. Deze module wordt beeindigd."
                    MessageBox.Show(Oude)
                    ' End stops the whole process right after closing, so nothing after this point
                    ' runs.
                    Me.Close()
                    End
                End If
            End If
            ' The next form is shown before this one closes, so the application keeps an open form
            ' throughout.
            Frm4Afzender.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "APGolp - FrmLog2 - CmdOK_click"
            ErPres()
        End Try
    End Sub
    '2E FORMULIER START HIER

    Sub Log2Actief()
        ' L8 keeps the original file list so it can be put back at the end. L9 collects the
        ' one-per-period selection. Bezet marks which period numbers, 0 to 13, are already taken.
        Try
            Dim L1 As Integer
            Dim L2 As Integer
            Dim L3 As Integer
            Dim L8(100) As String
            Dim L9(100) As String
            Dim Largest As Integer
            Dim Bezet(13) As Boolean
            Dim Sel As Integer
            Dim Sels As Integer


            Fase = 1

            Text = "Vorige aangiften " & Jaar & "  " & WgNaam


            Fase = 2

            LTe = "Inlezen gedane aangiften"
            LL.Items.Add(LTe)
            PB1.Minimum = 0
            ' One step per file, three steps for each earlier period across the later loops, and
            ' six spare steps. For example, 5 files with AangifteTijdvak 4 give 5 + 9 + 6 = 20.
            PB1.Maximum = XLHlaatste + (3 * (AangifteTijdvak - 1)) + 6
            PB1.Value = 1
            Fase = 21
            ' L8 has indexes 0 to 100, so the list can hold at most 100 names.
            For L1 = 1 To XLHlaatste
                L8(L1) = XLHs(L1)
            Next L1

            Fase = 23

            ' All 100 slots are cleared, so slots past the filtered count stay empty instead of
            ' keeping old names.
            For L1 = 1 To 100
                XLHs(L1) = ""
            Next L1

            Fase = 24

            L2 = 0

            ' The walk runs from the last name to the first, so for each period the name latest in
            ' the list wins. For example, A (period 1), B (period 2), C (period 1) keeps C and B
            ' and skips A.
            For L1 = XLHlaatste To 1 Step -1

                ' Drops the last nine characters of the name before searching for the period
                ' marker.
                Oude = VB.Left(L8(L1), L8(L1).Length - 9)
                ' Builds "J", the last two digits of ditJaar and "P". For 2023 this gives "J23P",
                ' and Sels points at the J.
                Sels = InStr(Oude, "J" & ditJaar.ToString.Substring(2) & "P")
                ' Takes the two characters after the marker as the period number. For example,
                ' "J23P05" gives 5.
                Sel = ConvertToInt32(Mid(Oude, Sels + 4, 2))
                ' Numbers above 13 are moved down by 40, so 43 becomes 3. This keeps Sel within
                ' Bezet's 0 to 13 range.
                If Sel > 13 Then Sel = Sel - 40
                If Bezet(Sel) = False Then
                    Bezet(Sel) = True
                    L2 += 1
                    L9(L2) = L8(L1)
                End If
            Next L1

            ' Largest is the number of distinct periods found, and so the number of files read in
            ' the loop below.
            Largest = L2

            Fase = 293

            L1 = 0
            L2 = 0
            ' L9 was filled back to front, so reading it in reverse puts the kept names back in
            ' their original list order. In the example, XLHs becomes B, C.
            For L1 = Largest To 1 Step -1
                L2 = L2 + 1
                XLHs(L2) = L9(L1)
            Next L1


            Oude = XLHs(1)
            Oude = XLHs(2)
            Oude = XLHs(3)
            Oude = XLHs(0)
            Oude = ""
            Fase = 295
            Fase = 4

            ' Each kept file is read in turn. Any problem that only affects one file jumps to
            ' Volgende so the other files are still processed.
            For Xnr = 1 To Largest
                ' Van alle gedane aangiften
                FN = FreeFile()
                ' Stored in ErBnaam as well, so an error reported through ErPres can refer to the
                ' file being read.
                ErBnaam = Pad & WgNr & "\" & XLHs(Xnr)
                LL.Items.Add(ErBnaam)
                ' ProgressBar.Value throws when set above Maximum, so each increment is guarded.
                If PB1.Value < PB1.Maximum Then PB1.Value += 1
                Me.Refresh()
                ' The ZoekInX searches that follow work on Ber rows up to BerLaatste, so the file
                ' has to be loaded first.
                LeesXML(ErBnaam, False, False)
                Fase = 5
                Dim Err1 As Boolean
                Dim van As String
                Dim tot As String
                Err1 = False
                ' Only the first three lines are searched for "RENLAVIO".
                L2 = ZoekInX("RENLAVIO", 1, 3)
                If L2 = 0 Then Err1 = True
                If Err1 Then
                    LTe = "Ramp: Geen RENLAVIO in xml bestand."
                    LL.Items.Add(LTe)
                    GoTo Volgende
                End If
                ' The closing tag is searched from TA1 onward, so TA1 and TA2 bound the delivery
                ' element. All later searches in this file stay inside that range.
                TA1 = ZoekInX("<leveringRENLAVIO", 1, BerLaatste)
                TA2 = ZoekInX("</leveringRENLAVIO>", TA1, BerLaatste)
                ' Without both bounds, the period and employee searches would have no range, so
                ' the file is logged and skipped.
                If TA1 = 0 Or TA2 = 0 Then
                    LTe = "GEEN ELEMENT leveringRENLAVIO GEVONDEN."
                    LL.Items.Add(LTe)
                    GoTo Volgende
                End If

                Fase = 8
                ' In eerste Xnr bepaal de Tijdvakken en de rubrieksnummers
                Z1 = ZoekInX("<datumAanvangTijdvak>", TA1, TA2)
                ' GoTo Volgende, so a file without a period start date is logged and skipped while
                ' the remaining files are still processed.
                If Z1 = 0 Then
                    ' Deze situatie komt wel degelijk voor, als de aangifte wat geklemd heeft.
                    LL.Items.Add("GEEN ELEMENT datumAanvangTijdvak GEVONDEN.")
                    GoTo Volgende
                End If
                van = Mid(Ber(Z1), P1, P2 - P1)
                Z2 = ZoekInX("<datumEindeTijdvak>", TA1, TA2)
                If Z2 = 0 Then
                    LL.Items.Add("GEEN ELEMENT datumEindeTijdvak GEVONDEN.")
                    GoTo Volgende
                End If
                tot = Mid(Ber(Z2), P1, P2 - P1)
                ' 99 marks that no period matched. It lies outside the 0 to 12 period range
                ' checked below.
                PerX = 99
                Fase = 9
                ' Picks the first period in LaTV whose start and end dates both hold valid dates
                ' and whose range contains the filed van to tot range.
                For L1 = 0 To 12
                    Fase = 901
                    ' Period rows without a valid start or end date cannot match and are passed
                    ' over.
                    If IsDatum(LaTV(L1, 0)) = False Then GoTo Volgende2
                    If IsDatum(LaTV(L1, 1)) = False Then GoTo Volgende2
                    Fase = 902
                    ' A negative day count means van lies before the period start. For example, a
                    ' start of 01/03 and a van of 28/02 gives -1, so the period is rejected.
                    If DateDiff("d", CDatum(LaTV(L1, 0), "00/00/0000"), CDatum(van, "00/00/0000")) < 0 Then GoTo Volgende2
                    Fase = 903
                    Fase = 904
                    ' A negative day count means tot lies after the period end. If both checks
                    ' give 0 or more, the file falls inside this period.
                    If DateDiff("d", CDatum(tot, "00/00/0000"), CDatum(LaTV(L1, 1), "00/00/0000")) < 0 Then GoTo Volgende2
                    Fase = 905
                    PerX = L1
                    Exit For
Volgende2:
                Next L1

                Fase = 97
                ' A file that fits no period is fatal. Exit For also stops reading the remaining
                ' files, but the comparison after the loop still runs.
                If PerX = 99 Then
                    LTe = "FATAAL: PERIODE KLOPT NIET:  Van " & van & " tot " & tot
                    LL.Items.Add(LTe)
                    LTe = "Kan het zijn dat u aangifte doet voor maand terwijl het 4 weken moet zijn?  Of andersom?"
                    LL.Items.Add(LTe)
                    FataalFout = True
                    Exit For
                End If
                Fase = 99
                ' PerX counts from 0, while the text shows periods from 1, so PerX 2 is logged as
                ' period 3.
                LTe = "Periode " & DoubleToString(PerX + 1) & " Van " & LaTV(PerX, 0) & " tot " & LaTV(PerX, 1)
                LL.Items.Add("")
                LL.Items.Add(LTe)

                Fase = 10
                ' An earlier period is compared in full. A return for the current period is only
                ' read for withdrawal data, and only when HI has entries.
                If PerX < AangifteTijdvak Then

                    ' Deze periode valt EERDER dan de huidige aangifte Tijdvak. PerX en perX + 1

                    Fase = 20
                    ' Each pass handles one income relationship block. The loop ends when no
                    ' further opening tag is found before TA2.
                    Do
                        ErBnaam = Z2.ToString & "   " & TA2.ToString
                        ' The search starts at Z2, which on the first pass is the end-date row and
                        ' later the closing tag of the previous block. This way each block is
                        ' visited once, in order.
                        Z1 = ZoekInX("<inkomstenverhouding>", Z2, TA2)
                        Fase = 3200
                        If Z1 > 0 Then
                            Z2 = ZoekInX("</inkomstenverhouding>", Z1, TA2)
                            Fase = 3203
                            If Z2 > 0 Then
                                Fase = 3204
                                ' Eer we gaan kijken naar de loongegevens, eerst de persoonsgegevens bepalen.
                                Fase = 3224
                                Z3 = ZoekInX("<bsn>", Z1, Z2)
                                ZoekSofi = Ber(Z3)
                                If Z3 > 0 Then
                                    ' Up to three SofiDex entries can share the BSN. EmpX, EmpY
                                    ' and EmpZ hold the first three matches, and 0 means no match.
                                    EmpX = 0
                                    EmpY = 0
                                    EmpZ = 0
                                    ' Scans index slots 1 to 9999 and stops early only after a
                                    ' third match.
                                    For L1 = 1 To 9999
                                        If L1 = 41 Then Oude = ""
                                        ' SofiDex is padded with spaces and cut to nine
                                        ' characters, then compared with the filed BSN after
                                        ' PuntenWeg.
                                        If VB.Left(SofiDex(L1) & "          ", 9) = PuntenWeg(Mid(Ber(Z3), P1, P2 - P1)) Then
                                            If EmpX = 0 Then
                                                EmpX = L1
                                                Continue For
                                            Else
                                                If EmpY = 0 Then
                                                    EmpY = L1
                                                    Continue For
                                                Else
                                                    EmpZ = L1
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next L1

                                    Fase = 3236
                                    ' The BSN is not among the current employees. The block is
                                    ' counted as a withdrawal for this period and its identifiers
                                    ' are stored through IntrekRubs.
                                    If EmpX = 0 Then
                                        Oude = "BSN " & Mid(Ber(Z3), P1, P2 - P1) & " niet gevonden bij huidige werknemers."
                                        LL.Items.Add(Oude)
                                        ' Tel de NumIV, SofiNr, en Personeelsnr's die we bij de huidige lijst niet gevonden hebben
                                        IntrekTeller(PerX) += 1

                                        ' Send Personeelsnr if found.
                                        Z3 = ZoekInX("<personeelsnummer>", Z1, Z2)
                                        ' A payroll number can still link the block to history.
                                        If Z3 > 0 Then
                                            Oude = Mid(Ber(Z3), P1, P2 - P1)
                                            ' When the fourth and fifth characters are EM, the
                                            ' last four characters are taken as the employee
                                            ' number. For example, an ending of 0012 gives 12.
                                            If Mid(Oude, 4, 2) = "EM" Then
                                                EmpX = ConvertToInt32(VB.Right(Oude, 4))
                                                Oude = "Gevonden PersNr 4 = " & Oude
                                                LL.Items.Add(Oude)
                                                Histtellen()
                                            Else
                                                ' Any other payroll number falls back to 9998 and is
                                                ' logged.
                                                EmpX = 9998
                                                Oude = "GEEN LOGISAL WERKNEMER " & Oude & " GEZET OP 9998"
                                                LL.Items.Add(Oude)
                                                Histtellen()
                                            End If
                                        End If
                                        IntrekRubs()

                                    Else
                                        Fase = 3251
                                        ' When the BSN appears more than once, a later match
                                        ' replaces EmpX if its last four characters equal those of
                                        ' the filed payroll number. EmpY is checked after EmpZ, so
                                        ' EmpY wins when both fit.
                                        If EmpZ > 0 Then
                                            Z3 = ZoekInX("<personeelsnummer>", Z1, Z2)
                                            If Z3 > 0 Then
                                                If VB.Right(SofiDex(EmpZ), 4) = PuntenWeg(VB.Right(Mid(Ber(Z3), P1, P2 - P1), 4)) Then
                                                    EmpX = EmpZ
                                                End If
                                            End If
                                        End If
                                        If EmpY > 0 Then
                                            Z3 = ZoekInX("<personeelsnummer>", Z1, Z2)
                                            If Z3 > 0 Then
                                                If VB.Right(SofiDex(EmpY), 4) = PuntenWeg(VB.Right(Mid(Ber(Z3), P1, P2 - P1), 4)) Then
                                                    EmpX = EmpY
                                                End If
                                            End If
                                        End If

                                        Fase = 3263
                                        ' Als hij een werknemer is en toch niet gevonden
                                        Z3 = ZoekInX("<personeelsnummer>", Z1, Z2)
                                        ' Even after a BSN match, a payroll number in the block
                                        ' overrules it when the two disagree.
                                        If Z3 > 0 Then

                                            ' Only payroll numbers with EM in positions 4 and 5
                                            ' are compared. For these, the last four digits must
                                            ' equal EmpX.
                                            If Mid(Mid(Ber(Z3), P1, P2 - P1), 4, 2) = "EM" Then

                                                Oude = VB.Right(Mid(Ber(Z3), P1, P2 - P1), 4)
                                                ' On a mismatch the payroll number wins: EmpX takes
                                                ' its value, and the block is counted and recorded
                                                ' as a withdrawal.
                                                If Val(Oude) <> EmpX Then
                                                    LTe = "BSN " & SofiDex(EmpX) & " hoort bij " & IntegerToString(EmpX) & " en opgaaf hoort bij " & Oude
                                                    LL.Items.Add(LTe)
                                                    EmpX = ConvertToInt32(Oude)
                                                    IntrekTeller(PerX) += 1
                                                    IntrekRubs()
                                                End If
                                            End If
                                        End If

                                        Fase = 3277
                                        ' EmpX is final at this point, so that employee is marked
                                        ' as handled.
                                        EmpsDone(EmpX) = True

                                        ' Logs the filed BSN row, the matching index entry and
                                        ' EmpX padded to four digits.
                                        LTe = ZoekSofi & " = " & SofiDex(EmpX) & " = " & VB.Right(DoubleToString(10000 + EmpX), 4)
                                        LL.Items.Add(LTe)
                                        Me.Refresh()

                                        Fase = 22
                                        ' Nu heb ik de sofi en heb ik ook EmpX
                                        Histtellen()

                                    End If

                                Else

                                    ' Als de sofi niet gevonden wordt lukt de koppeling naar zijn historie ook niet meer.
                                    Fase = 3281
                                    ' No BSN in the block, so the employee can only be found
                                    ' through the payroll number.
                                    EmpX = 0

                                    ' Tel de NumIV, SofiNr, en Personeelsnr's die we bij de huidige lijst niet gevonden hebben
                                    IntrekTeller(PerX) += 1

                                    ' Is het Personeelsnummer ook niet aangeleverd?
                                    ' Wel zit hij in de index ?

                                    Z3 = ZoekInX("<personeelsnummer>", Z1, Z2)
                                    ' The block is already counted as a withdrawal. A match below
                                    ' undoes that count.
                                    If Z3 > 0 Then
                                        Oude = Mid(Ber(Z3), P1, P2 - P1)

                                        Dim antwoord As Boolean
                                        antwoord = False
                                        ' EmpDex is searched for an exact text match with the
                                        ' filed payroll number.
                                        For L1 = 1 To EmpLaatste
                                            If EmpDex(L1) = Oude Then
                                                antwoord = True
                                                Exit For
                                            End If
                                        Next

                                        If antwoord = True Then
                                            LL.Items.Add("Geen BSN wel personeelsnr gevonden: " & Oude)
                                            EmpX = ConvertToInt32(Oude)

                                            EmpsDone(EmpX) = True
                                            ' The employee is known after all, so the increment
                                            ' made above is taken back and the count ends
                                            ' unchanged.
                                            IntrekTeller(PerX) = IntrekTeller(PerX) - 1
                                            Histtellen()
                                        Else

                                            Fase = 3301
                                            ' With no match in EmpDex, the block gets 9998, keeps
                                            ' its withdrawal count and has its identifiers stored.
                                            EmpX = 9998
                                            Oude = "GEEN LOGISAL WERKNEMER " & Oude & " GEZET OP 9998"
                                            LL.Items.Add(Oude)
                                            Histtellen()
                                            IntrekRubs()
                                        End If

                                    End If

                                End If

                                ' The date checks run only when the four-digit form of EmpX is
                                ' present in EmpDex.
                                L2 = 0
                                ' Adding 10000 and keeping the last four characters pads EmpX to
                                ' four digits. For example, 12 becomes 10012 and then 0012.
                                EmpNr = VB.Right(DoubleToString(10000 + EmpX), 4)
                                For L1 = 1 To EmpLaatste
                                    If EmpNr = EmpDex(L1) Then
                                        L2 = 1
                                        Exit For
                                    End If
                                Next L1
                                ' The date checks compare with Emp entries 14, 19 and 10, which
                                ' are loaded by LeesEmpStam just before.
                                If L2 = 1 Then
                                    ' Lees de datumgegevens uit Emps
                                    LeesEmpStam()
                                    '           <datumAanvang>2019-03-10</datumAanvang>
                                    Z4 = ZoekInX("<datumAanvang>", Z1, Z1 + 4)
                                    ' The start date is searched only within the first four rows
                                    ' after the block start.
                                    Oude = Mid(Ber(Z4), P1, P2 - P1)
                                    ' Turns yyyy-mm-dd into dd/mm/yyyy so it can be compared with
                                    ' Emp. For example, 2019-03-10 becomes 10/03/2019.
                                    Oude = VB.Right(Oude, 2) & "/" & Mid(Oude, 6, 2) & "/" & VB.Left(Oude, 4)
                                    If Oude <> Emp(14) Then
                                        LTe = "WIJZIGING: Wn " & EmpNr & ": DATUM AANVANG DIENSTVERBAND WIJKT AF."
                                        LL.Items.Add(LTe)
                                    End If
                                    '           <datumEinde>2019-07-24</datumEinde>
                                    Z4 = ZoekInX("<datumEinde>", Z1, Z1 + 4)
                                    ' An end date is optional, so this check is skipped when it is
                                    ' missing.
                                    If Z4 > 0 Then
                                        Oude = Mid(Ber(Z4), P1, P2 - P1)
                                        Oude = VB.Right(Oude, 2) & "/" & Mid(Oude, 6, 2) & "/" & VB.Left(Oude, 4)
                                        If Oude <> Emp(19) Then
                                            LTe = "WIJZIGING: Wn " & EmpNr & ": DATUM EINDE DIENSTVERBAND WIJKT AF."
                                            LL.Items.Add(LTe)
                                        End If
                                    End If
                                    '           <geboortedatum>1970-02-20</geboortedatum>
                                    Z3 = ZoekInX("<natuurlijkPersoon>", Z1, Z2)
                                    ' The birth date is searched within six rows after the
                                    ' natural-person tag.
                                    Z4 = ZoekInX("<geboortedatum>", Z3, Z3 + 6)
                                    Oude = Mid(Ber(Z4), P1, P2 - P1)
                                    Oude = VB.Right(Oude, 2) & "/" & Mid(Oude, 6, 2) & "/" & VB.Left(Oude, 4)
                                    If Oude <> Emp(10) Then
                                        LTe = "WIJZIGING: Wn " & EmpNr & ": GEBOORTEDATUM WIJKT AF."
                                        LL.Items.Add(LTe)
                                    End If
                                End If
                            End If
                        End If
                    Loop Until Z1 = 0

                ElseIf PerX = AangifteTijdvak And HIteller > 0 Then

                    ' Deze periode valt op huidige aangifte Tijdvak

                    Oude = ""
                    ' The current period's return holds no premium comparison. Each block whose
                    ' payroll number is in HI fills that HI row with the filed number, BSN and
                    ' start date.
                    Do
                        ErBnaam = Z2.ToString & "   " & TA2.ToString
                        Z1 = ZoekInX("<inkomstenverhouding>", Z2, TA2)
                        Fase = 3200
                        If Z1 > 0 Then
                            Z2 = ZoekInX("</inkomstenverhouding>", Z1, TA2)
                            Fase = 3203
                            If Z2 > 0 Then
                                Z3 = ZoekInX("<personeelsnummer>", Z1, Z2)
                                If Z3 > 0 Then
                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                    ' There is no Exit For, so every HI row with the same payroll
                                    ' number is filled.
                                    For L3 = 1 To HIteller
                                        If HI(L3, 0) = Oude Then
                                            LL.Items.Add("Intrekking " & HI(L3, 0))
                                            ' Columns 1, 3 and 2 of the matched HI row receive the
                                            ' number, the BSN and the start date found inside this
                                            ' block.
                                            Z3 = ZoekInX("<nummer>", Z1, Z2)
                                            If Z3 > 0 Then
                                                HI(L3, 1) = Mid(Ber(Z3), P1, P2 - P1)
                                                LL.Items.Add("Intrekking numIV" & HI(L3, 1))
                                            End If

                                            Z3 = ZoekInX("<bsn>", Z1, Z2)
                                            If Z3 > 0 Then
                                                HI(L3, 3) = Mid(Ber(Z3), P1, P2 - P1)
                                                LL.Items.Add("Intrekking bsn" & HI(L3, 3))
                                                ' Selecting the last item scrolls LL so that the
                                                ' newest line stays visible.
                                                LL.SelectedIndex = LL.Items.Count - 1
                                            End If
                                            ' The start date is taken from inside the income
                                            ' period element, not from the block's own start date.
                                            Z4 = ZoekInX("<inkomstenperiode>", Z1, Z2)
                                            If Z4 > 0 Then


                                                Z3 = ZoekInX("<datumAanvang>", Z4, Z2)
                                                If Z3 > 0 Then
                                                    HI(L3, 2) = Mid(Ber(Z3), P1, P2 - P1)
                                                    LL.Items.Add("Intrekking datumAanvang" & HI(L3, 2))
                                                End If


                                            End If

                                        End If
                                    Next L3

                                End If
                            End If
                        End If
                    Loop Until Z1 = 0
                    Oude = ""

                End If


Volgende:
            Next Xnr

            ' Puts back the full, unfiltered file list, so code outside this method sees XLHs as
            ' it was.
            For L1 = 1 To XLHlaatste
                XLHs(L1) = L8(L1)
            Next

            Fase = 70
            If PB1.Value < PB1.Maximum Then PB1.Value += 1
            Me.Refresh()
            Fase = 72
            Oude = ""

            ' For each product code and period, adds the filed amounts of employee slots 0 to
            ' EmpLaatste into slot 0. The comparison below reads only slot 0.
            For L1 = 0 To PCodelaatste
                For L2 = 0 To EmpLaatste
                    For L3 = 0 To AangifteTijdvak
                        PA(L1, 0, 0, L3) += PA(L1, 0, L2, L3)
                    Next
                Next
            Next
            Fase = 76

            Fase = 78
            Me.Refresh()
            Fase = 80
            ' Only periods before AangifteTijdvak are compared.
            For Xnr = 0 To AangifteTijdvak - 1
                If PB1.Value < PB1.Maximum Then PB1.Value += 1
                Me.Refresh()
                ' A period marked 4 is already going to be filed again in full, so it is not
                ' compared.
                If TeKorrigerenTV(Xnr) = 4 Then
                    LTe = "Periode " & IntegerToString(Xnr + 1) & " wordt op uw verzoek geheel opnieuw aangegeven."
                    LL.Items.Add(LTe)
                Else
                    Fase = 82
                    LL.Items.Add("Periode " & IntegerToString(Xnr + 1))
                    For L1 = 0 To PCodelaatste
                        ' Differences up to 0.05 are ignored as rounding. For example, 120.00
                        ' against 120.04 passes, but 120.10 flags the period with 1.
                        If Math.Abs(PA(L1, 1, 0, Xnr) - PA(L1, 0, 0, Xnr)) > 0.05 Then
                            TeKorrigerenTV(Xnr) = 1 ' Verschil
                            LTe = ProductCode(L1) & " nu: " & DoubleToString(PA(L1, 1, 0, Xnr)) & " Aangegeven: " & DoubleToString(PA(L1, 0, 0, Xnr))
                            LL.Items.Add(LTe)
                        End If
                    Next L1
                End If
            Next Xnr


            Fase = 92
            ' Lists every flagged period, including those marked 4.
            For L2 = 0 To AangifteTijdvak - 1
                If TeKorrigerenTV(L2) > 0 Then
                    LTe = "Verschil(len) gevonden in tijdvak " & LaTV(L2, 0) & " tm " & LaTV(L2, 1)
                    LL.Items.Add(LTe)
                End If
            Next L2

            Fase = 94

            ' Stays False only if no period was flagged 1 to 3. In that case the no-difference
            ' line is logged.
            Dim geen_verschil As Boolean
            geen_verschil = False

            For L1 = 0 To AangifteTijdvak - 1
                If PB1.Value < PB1.Maximum Then PB1.Value += 1
                Me.Refresh()
                ' Values 1 to 3 mean a difference that needs a new return. 4 is excluded because
                ' that period is already being filed again in full.
                If TeKorrigerenTV(L1) > 0 And TeKorrigerenTV(L1) < 4 Then
                    LTe = "Van tijdvak " & LaTV(L1, 0) & " tm " & LaTV(L1, 1) & " dient u een nieuwe aangifte in te dienen."
                    LL.Items.Add(LTe)
                    Me.Refresh()

                    geen_verschil = True

                    Oude = "LogiSal heeft een verschil gevonden in tijdvak " & LaTV(L1, 0) & " t/m " & LaTV(L1, 1)
                    Oude += vbCr & "Het dringende advies is om dit tijdvak opnieuw in te dienen. Correcties worden vanaf 2014 niet meer meegenomen."
                    Oude += vbCr & "Wilt u stoppen en eerst voor dat tijdvak een nieuwe aangifte maken?"
                    MessKop = "Verschil gevonden"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ' Yes abandons this run: the shared data is reset through AlleVarLeeg, the
                    ' earlier forms and this one are closed, and the selection form opens again.
                    ' Exit Sub skips the rest of the log.
                    If Antw = Windows.Forms.DialogResult.Yes Then
                        LL.Items.Clear()
                        LL.Items.Add("")
                        LL.Items.Add("MOMENT A.U.B.")
                        ' Cleared so that the Activated handler does not go on to cmdOK_Click once
                        ' this method returns.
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
            Next L1

            If geen_verschil = False Then
                LL.Items.Add("Geen verschillen in historie gevonden.")
            End If


            Fase = 98
            ' Fills the progress bar, because the guarded increments may have stopped short of
            ' Maximum.
            PB1.Value = PB1.Maximum


            LTe = "Klaar. Klik op Volgende."
            LL.Items.Add(LTe)
            LL.SelectedIndex = LL.Items.Count - 1
            Me.Refresh()

        Catch ex As Exception
            ErModule = "APGolp - FrmLog2 - Sub Log2Actief"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the NumIV, SofiNr and payroll number of the block between Z1 and Z2 under the period
    ''' PerX and slot IntrekTeller(PerX). Callers raise the counter first, so each withdrawn block
    ''' gets its own slot.
    ''' </summary>
    Sub IntrekRubs()
        Try
            ' A missing element leaves that slot as it was. The other two values are still stored.
            Z3 = ZoekInX("<NumIV>", Z1, Z2)
            If Z3 > 0 Then
                IntrekN(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, P2 - P1)
            End If

            Z3 = ZoekInX("<SofiNr>", Z1, Z2)
            If Z3 > 0 Then
                IntrekS(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, P2 - P1)
            End If

            Z3 = ZoekInX("<personeelsnummer>", Z1, Z2)
            If Z3 > 0 Then
                IntrekP(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, P2 - P1)
            End If


        Catch ex As Exception
            ErModule = "APGolp - FrmLog2 - SubIntrekRubs"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the filed premiums of the current block into PA under the employee's EmpDex position
    ''' and PerX. Each pension element in the block is matched to a product code. The local Xnr
    ''' keeps the file counter used by Log2Actief unchanged.
    ''' </summary>
    Sub Histtellen()
        Try
            Dim Xnr As Integer = 0
            Dim Hist As String = ""
            Dim L1 As Integer
            Dim L2 As Integer
            Dim L4 As Integer

            Fase = 631
            L2 = 0
            L4 = 0
            ' L2 is EmpX's position in EmpDex, and PA uses this position as its employee index.
            For L4 = 1 To EmpLaatste
                If Val(EmpDex(L4)) = EmpX Then
                    L2 = L4
                    Exit For
                End If
            Next L4
            ' Without an index position the premiums cannot be stored. The run is marked fatal and
            ' the user is told to file that period again.
            If L2 = 0 Then
                LTe = "Werknemer " & EmpX.ToString & " niet gevonden in index. "
                LL.Items.Add(LTe)
                LL.Items.Add(".")
                LTe = "DOE DE AANGIFTE VAN PERIODE " & (PerX + 1).ToString & " OPNIEUW VOOR U MET DEZE PERIODE VERDER GAAT"
                LL.Items.Add(LTe)
                LL.Items.Add(".")
                FataalFout = True
                Exit Sub
            End If

            Fase = 635
            ' The search starts at the block's opening row and moves forward after each pension
            ' element, until none remains before Z2.
            Xnr = Z1
            Do
                Fase = 637
                Z3 = 0
                Z3 = ZoekInX("<pensioenVerzekeringverhouding>", Xnr, Z2)
                If Z3 > 0 Then
                    Fase = 639
                    ' Builds "RENLAVIO-" plus productkeuze, with "-" and productvariant appended when a
                    ' variant is present. For example, keuze A and variant B give "RENLAVIO-A-B". The
                    ' code must equal a ProductCode entry between 1 and PCodelaatste.
                    Z4 = ZoekInX("<productkeuze>", Z3 + 1, Z3 + 2) ' eventueel en <productvariant>
                    Hist = "RENLAVIO-" & Mid(Ber(Z4), P1, P2 - P1)
                    Z4 = ZoekInX("<productvariant>", Z3 + 2, Z3 + 3)
                    ' Without a variant, or when the variant value is empty, the code stays at its
                    ' first form.
                    If P2 = P1 Or Z4 = 0 Then
                        Fase = 6391
                    Else
                        Hist = Hist & "-" & Mid(Ber(Z4), P1, P2 - P1)
                    End If
                    Fase = 6392
                    ' Only codes 1 to PCodelaatste are checked, and Exit For stops at the first
                    ' equal entry.
                    For L1 = 1 To PCodelaatste
                        Fase = 643
                        If ProductCode(L1) = Hist Then
                            ' The premium is searched within ten rows of the pension element. Its
                            ' Val is added, so several elements with the same code for one
                            ' employee and period add up.
                            Z4 = ZoekInX("<premie>", Z3 + 1, Z3 + 10)
                            PA(L1, 0, L2, PerX) += Val(Mid(Ber(Z4), P1, P2 - P1))
                            ' The start date found here is kept per product code and EmpX in
                            ' HistDdPvvAanvang.
                            Z4 = ZoekInX("<datumAanvang>", Z3 + 1, Z3 + 3)

                            If Z4 > 0 Then
                                HistDdPvvAanvang(L1, EmpX) = Mid(Ber(Z4), P1, P2 - P1)
                                Oude = HistDdPvvAanvang(L1, ConvertToInt32(EmpDex(EmpX)))

                            End If
                            Exit For
                        End If
                    Next L1
                    Fase = 647
                    ' Jumps past the handled element, so the next search finds the following
                    ' pension element and not the same one again.
                    Xnr = Z3 + 11

                    Fase = 649
                    ' Logs the product code, the employee's EmpDex entry, the period counted from
                    ' 1, and the running total for that cell.
                    LL.Items.Add(Hist & " Wn " & EmpDex(L2) & " Per " & DoubleToString(PerX + 1) & " Prem " & DoubleToString(PA(L1, 0, L2, PerX)))
                End If
            Loop Until Z3 = 0

        Catch ex As Exception
            ErModule = "APGolp - FrmLog2 - Sub HistTellen"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Sets slot 0 of each of eighteen arrays to zero for employee EmpX, in every period from PerX
    ''' down to 0.
    ''' </summary>
    Sub IntrekTellen()
        Try
            For L1 As Integer = PerX To 0 Step -1
                LnLbPh(0, EmpX, L1) = 0
                LnSV(0, EmpX, L1) = 0
                LnTabBB(0, EmpX, L1) = 0
                VakBsl(0, EmpX, L1) = 0
                OpgRchtVakbsl(0, EmpX, L1) = 0
                ExtrSal(0, EmpX, L1) = 0
                VerstrAanv(0, EmpX, L1) = 0
                OpgRchtExtrSal(0, EmpX, L1) = 0
                LnInGld(0, EmpX, L1) = 0
                WrdLn(0, EmpX, L1) = 0
                LnOwrk(0, EmpX, L1) = 0
                IngLbPh(0, EmpX, L1) = 0
                BijdrZvw(0, EmpX, L1) = 0
                WghZvw(0, EmpX, L1) = 0
                Reisk(0, EmpX, L1) = 0
                VerrArbKrt(0, EmpX, L1) = 0
                AantSV(0, EmpX, L1) = 0
                AantVerlU(0, EmpX, L1) = 0
            Next

        Catch ex As Exception
            ErModule = "APGolp - FrmLog2 - Sub Intrektellen"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Calls SchrijfOpenModuleFix with False and a name made from the module text plus the login
    ''' name, then ends through QuitApplication.
    ''' </summary>
    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try
            SchrijfOpenModuleFix(False, "RENLAVIO" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "APGolp - FrmLog2 - CmdX_Click"
            ErPres()
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Goes back to the selection form with all shared data reset by AlleVarLeeg. FormClosed still
    ''' restores AangifteTijdvak.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Fase = 0
            ErBnaam = ""
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "APGolp - FrmLog2 - Button1_Click"
            ErPres()
        End Try
    End Sub
End Class
