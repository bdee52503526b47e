' Compares the pension returns already filed for one employer with the figures the program now
' holds, marks the periods that differ, and then hands over to the next form. Shown runs
' Log2Actief once. Log2Actief picks one stored file per period from XLHs, reads each file, places
' it in a period by its dates, and fills shared arrays through Histtellen, Eindhtellen, IntrekRubs
' and IntrekTellen. All four work on the shared cursors Z1, Z2 and Z3 and on the current EmpX and
' PerX, so callers must set these first. The totals per product code are then compared, and
' TeKorrigerenTV marks the periods to refile. Load raises AangifteTijdvak when JaarCorr is set and
' FormClosed lowers it again, so each load is balanced by one close.
Imports SelnoDor.GeneralFunctions

Public Class Frm3Log2
    ''' <summary>
    ''' Set on the first Shown event so that the check is never run a second time; its totals add
    ''' into slot 0 of PA, so a second run would count everything twice.
    ''' </summary>
    Dim Act2Gedaan As Boolean
    Private Sub FrmLog2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' Undoes the step Load took: with JaarCorr set, AangifteTijdvak was raised by one on load and
    ''' is lowered by one here. Every path in this form that calls Close passes through this
    ''' handler. Fase and ErBnaam are cleared so later error reports do not carry this form's
    ''' context.
    ''' </summary>
    Private Sub FrmLog2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0
            ErBnaam = ""
            If JaarCorr Then AangifteTijdvak = AangifteTijdvak - 1
        Catch Myerror As Exception
            ErModule = "PaSaTkp - FrmLog2 - FrmLog2_FormClosed"
            ErPres()
        End Try
    End Sub



    ''' <summary>
    ''' Enter is turned into a Tab so the user can move from field to field with Enter, and F1 or F2
    ''' opens help at Helplink. In both cases SuppressKeyPress stops the focused control from also
    ''' receiving the key.
    ''' </summary>
    Private Sub FrmLog2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter dan wordt cursor naar volgende controle gestuurd
                SendKeys.Send("{TAB}") 'sends Tab 
                e.SuppressKeyPress = True
                Exit Sub
            End If
            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, Helplink)
                e.SuppressKeyPress = True
                Exit Sub
            End If
        Catch myerror As Exception
            ErModule = "PaSaTkp - FrmLog2 - FrmLog2_KeyDown"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Fills label3 with the instructions for this step. The BringToFront and Refresh calls sit in
    ''' their own empty Try, so a failure there cannot stop the rest of the load.
    ''' </summary>
    Private Sub FrmLog2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Try
                Me.BringToFront()
                Me.Refresh()
            Catch
            End Try
            Oude = "Nu wordt de data van voorgaande perioden vergeleken met de gedane aangiften."
            Oude &= vbCr
            Oude &= "Als hier verschillen in aangetroffen worden dan is de administratie van het"
            Oude &= vbCr
            Oude &= "betreffende tijdvak gewijzigd en zal LogiSal u voorstellen die periode opnieuw aan te geven."
            Oude &= vbCr
            Oude &= "Als dit klaar is kijkt u naar hoofdletters in het logboek en klikt u op Volgende."
            label3.Text = Oude
            ' Raised here and lowered again in FormClosed. While this form is open, a year
            ' correction therefore runs every loop bounded by AangifteTijdvak one period further;
            ' for example 3 becomes 4, and periods 0 to 3 are compared.
            If JaarCorr Then AangifteTijdvak = AangifteTijdvak + 1
        Catch Myerror As Exception
            ErModule = "PaSaTkp - FrmLog2 - FrmLog2_load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Continues to the sender form. In a year correction it first checks slots 0 to 12 of
    ''' TeKorrigerenTV. When none is above zero, the form is closed, the open-module flag for this
    ''' user is written as False, and End stops the whole program.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            If JaarCorr Then
                ' Kijken of 1 van de tijdvakken aan te passen is.
                Oude = "n"
                For teller As Integer = 0 To 12
                    If TeKorrigerenTV(teller) > 0 Then Oude = "j"
                Next
                If Oude = "n" Then
                    Oude = "Er is niets te korrigeren. Deze module wordt beeindigd."
                    MessageBox.Show(Oude)
                    ' Close fires FormClosed, which lowers AangifteTijdvak back, before the module
                    ' flag is written and End terminates the process.
                    Close()
                    SchrijfOpenModuleFix(False, "PensioenAangifte" & gebruiker.loginNaam)
                    End
                End If
            End If
            Frm4Afzender.Show()
            Me.Close()
        Catch Myerror As Exception
            ErModule = "PaSaTkp - FrmLog2 - CmdOK_click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Does the actual check in three stages. First it reduces the list of stored files to one per
    ''' period. Then it reads each remaining file and stores the filed premiums and bases per
    ''' product code, employee and period in PA, along with the employer totals and the withdrawal
    ''' records. Finally it totals PA over all employees and compares filed against current amounts
    ''' per period. A filed range that fits no period sets FataalFout, which Frm3Log2_Shown checks
    ''' afterwards.
    ''' </summary>
    Sub Log2Actief()
        'Aangiftes controleren:
        '
        Dim TvX, TvY, Xx, Xw, Xyz As Integer
        Dim Emergency As Integer
        Dim Last As Boolean
        ' XLH keeps a full copy of XLHs so the list can be restored at the end. TTX collects the
        ' selected file names: at most one per period, plus any file whose period cannot be read.
        Dim XLH(UBound(XLHs)), TTX(UBound(XLHs)) As String
        ' One flag per period number, set once a file for that period has been taken, so later
        ' duplicates for the same period are dropped.
        Dim Xgezet(100) As Boolean
        Dim Zoek As String
        Dim Xl As Integer
        Try
            Fase = 1
            ' The caption shows the year and the employer name for this check.
            Text = "Vorige aangiften Pensioenaangifte " + Jaar + "  " + WgNaam

            Fase = 2
            If Not LaSerie Then
                Lte = "Inlezen gedane aangiften"
                LL.Items.Add(LTe)
            End If

            PB1.Minimum = 0
            ' One step per stored file, three per earlier period and six spare; with 5 files and
            ' AangifteTijdvak 4 the maximum is 5 + 9 + 6 = 20. Each later increment is guarded by
            ' a check against Maximum, so the bar never overruns.
            PB1.Maximum = XLHlaatste + (AangifteTijdvak - 1) * 3 + 6

            PB1.Value = 1

            Fase = 21

            ' XLH and TTX are as large as XLHs. XLH keeps the full list, and it is copied back
            ' into XLHs after the file loop.
            For Xw = 1 To XLHlaatste
                XLH(Xw) = XLHs(Xw)
            Next
            ' Default count of files to read. It is replaced below by the number of selected
            ' files, or by 0 when the list is empty.
            Emergency = XLHlaatste

            Fase = 25
            Xl = 0
            ' Xl is the character position in a file name where its two-digit period code starts,
            ' either 25 or 28 depending on which flag is set. For PAvoorAZL the position is not
            ' used, because the period comes from the AZLtijdvakken table, where column 1 holds a
            ' file name and column 2 its period.
            If PAvoorTKP Then
                Xl = 28
            ElseIf PAvoorAZL Then
                Xl = 25
            ElseIf PAvoorAGH Then
                Xl = 28
            ElseIf PAvoorSYA Then
                Xl = 25
            ElseIf PAvoorHIBIN Then
                Xl = 28
            ElseIf PAvoorCENTRIC Then
                Xl = 25
            End If
            If XLHlaatste > 0 Then

                ' TvX In van het tijdvak uit de naam  In lax= aanvangsmaand afwijkende werkgevers
                Xx = 1
                Fase = 27
                If PAvoorAZL Then
                    For teller As Integer = 1 To AzlLaatste
                        If AZLtijdvakken(teller, 1) = XLH(XLHlaatste) Then
                            TvX = ConvertToInt32(AZLtijdvakken(teller, 2))
                            Exit For
                        End If
                    Next
                Else
                    ' A code below 13 is the period itself, a code from 13 to 59 is reduced by 40,
                    ' codes 90 and 91 give period 0, code 92 gives period 1, and any other code
                    ' gives -1. For example, code 43 gives period 3 and code 75 gives -1.
                    If Val(Mid(XLH(XLHlaatste), XL, 2)) < 13 Then
                        TvX = ConvertToInt32(Mid(XLH(XLHlaatste), XL, 2))
                    Else
                        If Val(Mid(XLH(XLHlaatste), XL, 2)) < 60 Then
                            TvX = ConvertToInt32(Mid(XLH(XLHlaatste), XL, 2)) - 40
                        ElseIf Val(Mid(XLH(XLHlaatste), XL, 2)) = 90 Then
                            TvX = 0
                        ElseIf Val(Mid(XLH(XLHlaatste), XL, 2)) = 91 Then
                            TvX = 0
                        ElseIf Val(Mid(XLH(XLHlaatste), XL, 2)) = 92 Then
                            TvX = 1
                        Else
                            TvX = -1
                        End If
                    End If
                End If
                If XLHlaatste > 0 Then
                    Fase = 29
                    Xx = 0
                    ' Walks the list from its last entry to its first and keeps the first file met
                    ' for each period. Example: entries 1, 2 and 3 with codes 03, 43 and 05 are
                    ' visited as 05 (period 5, kept), 43 (period 3, kept) and 03 (period 3 already
                    ' taken, dropped). TTX then holds the names with 05 and 43, and Xx ends at 2.
                    For Nr As Integer = XLHlaatste To 1 Step -1
                        Xnr = Nr
                        TvY = 0
                        If PAvoorAZL Then
                            For teller As Integer = 1 To AzlLaatste
                                If AZLtijdvakken(teller, 1) = XLH(Xnr) Then
                                    TvY = ConvertToInt32(AZLtijdvakken(teller, 2))
                                    TvX = TvY
                                    Exit For
                                End If
                            Next
                        Else
                            ' Same mapping from code to period as for the seed above, applied to
                            ' each entry.
                            TvY = ConvertToInt32(Mid(XLH(Xnr), Xl, 2))
                            If TvY < 13 Then
                                TvX = ConvertToInt32(Mid(XLH(Xnr), Xl, 2))

                            Else
                                If TvY < 60 Then
                                    TvX = ConvertToInt32(Mid(XLH(Xnr), Xl, 2)) - 40
                                    getal = TvX
                                Else
                                    If TvY = 90 Then
                                        TvX = 0
                                    ElseIf TvY = 91 Then
                                        TvX = 0
                                    ElseIf TvY = 92 Then
                                        TvX = 1
                                    Else
                                        TvX = -1
                                    End If
                                End If
                            End If
                        End If
                        ' A file whose period cannot be read is always kept, since Xgezet has no
                        ' slot for -1.
                        If TvX = -1 Then
                            Fase = 2912
                            Xx = Xx + 1
                            TTX(Xx) = XLH(Xnr)
                        Else
                            If Xgezet(TvX) = False Then
                                Fase = 2915
                                Xx = Xx + 1
                                TTX(Xx) = XLH(Xnr)
                                ' The period is kept in ErBnaam so an error report shows which
                                ' period was being selected.
                                ErBnaam = TvX.ToString

                                Xgezet(TvX) = True
                            End If
                        End If
                        Fase = 2966
                    Next
                End If

                ' The number of selected files becomes the length of the file loop below.
                Emergency = Xx
            Else
                Emergency = 0
            End If


            Fase = 293
            'XLHlaatste: aanwezige aangiften en correcties in dit bedrijf
            Xx = 0
            Xw = 0
            ' Copies TTX back in reverse into the front of XLHs, which restores list order: in the
            ' example above, XLHs(1) becomes the 43 file and XLHs(2) the 05 file. Until the list
            ' is restored from XLH after the file loop, XLHs holds only these selected names.
            For Xx = Emergency To 1 Step -1
                Xw = Xw + 1
                XLHs(Xw) = TTX(Xx)
            Next Xx

            Fase = 295
            ' The selected file names are written to the log even in a series run.
            LL.Items.Add("fase 5")
            For Xw = 1 To Emergency
                LL.Items.Add(XLHs(Xw))
            Next

            ' Inlezen aangiftes zover aanwezig

            Fase = 4
            ' Reads every selected file in list order. A file's amounts are counted only if it
            ' passes each check: its LhNr equals the employer's number, it is not a year-end
            ' statement, it has a Pensioenaangifte header, and it holds a TijdvakAangifte block
            ' with start and end dates.
            For Nr As Integer = 1 To Emergency
                Xnr = Nr 'Xnr ~ nummer in de lijst, = name in xls bestanden
                'Als Xnr ~ tijdvak kloppend dan is het conform naam bestanden
                FN = FreeFile()

                ' The file is found under Pad in the folder for the employer number. After
                ' LeesXML, the ZoekInX lookups give a line number in Ber or 0, and the value on a
                ' found line is read as Mid(Ber(line), P1, P2 - P1).
                Zoek = Pad + WgNr + "\" + XLHs(Xnr)
                ErBnaam = Zoek
                If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
                Refresh()
                LeesXML(Zoek, False)
                Fase = 5

                Last = False
                ' A file with "Jaarloonopgaaf" within its first two lines is skipped below. A file
                ' without "Pensioenaangifte" within its first three lines is reported and skipped.
                Xx = ZoekInX("Jaarloonopgaaf", 1, 2)
                If Xx > 0 Then Last = True
                Dim LastPA As Boolean = False
                Xx = ZoekInX("Pensioenaangifte", 1, 3)
                If Xx = 0 Then LastPA = True

                Fase = 6

                ' Without an LhNr the file is logged and skipped, and the remaining files are
                ' still read.
                Xx = ZoekInX("<LhNr>", 1, BerLaatste)
                If Xx = 0 Then
                    If Not LaSerie Then LL.Items.Add("GEEN LHNR GEVONDEN. BESTAND WORDT OVERGESLAGEN.")
                    Continue For
                End If
                ' The value between the LhNr tags must match WG(12) after PuntenWeg; any other
                ' number means the file is only logged.
                Oude = Mid(Ber(Xx), P1, P2 - P1)

                If Oude <> PuntenWeg(WG(12)) Then
                    If Not LaSerie Then
                        LTe = "ONJUIST LBNR. " + Ber(Xx) + " WORDT OVERGESLAGEN."
                        LL.Items.Add(LTe)
                    End If
                ElseIf Last Then
                    If Not LaSerie Then
                        LTe = "Jaarloonopgaaf WORDT OVERGESLAGEN."
                        LL.Items.Add(LTe)
                    End If
                ElseIf LastPA Then
                    If Not LaSerie Then
                        LTe = "Ramp: Geen Pensioenaangifte in xml bestand."
                        LL.Items.Add(LTe)
                    End If
                Else
                    'Dit is de te behandelen LH
                    ' Zoekitems array vullen

                    TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
                    ' The closing tag is searched from the opening one, so TA1..TA2 bounds the
                    ' period return, and later lookups for this return stay inside it.
                    TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)
                    If TA1 = 0 Or TA2 = 0 Then
                        If Not LaSerie Then
                            LTe = "GEEN ELEMENT TIJDVAKAANGIFTE GEVONDEN."
                            LL.Items.Add(LTe)
                        End If
                    Else
                        Fase = 8


                        ' Without both dates the period cannot be placed, so the rest of this
                        ' file, including its corrections, is skipped.
                        Z1 = ZoekInX("<DatAanvTv>", TA1, TA2)
                        Z2 = ZoekInX("<DatEindTv>", TA1, TA2)
                        If Z1 = 0 Or Z2 = 0 Then
                            If Not LaSerie Then LL.Items.Add("GEEN ELEMENT DatAanvTv OF DatEindTv GEVONDEN.")
                            Continue For
                        End If

                        ' 99 marks that no period has been found yet.
                        PerX = 99

                        Fase = 9
                        '0 houden
                        For TvX = 0 To 12
                            Fase = 901
                            If IsDatum(LaTv(TvX, 0)) And IsDatum(LaTv(TvX, 1)) Then
                                Fase = 902
                                If DateDiff("d", CDatum(LaTv(TvX, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")) >= 0 Then
                                    Fase = 903
                                    Fase = 904
                                    If DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTv(TvX, 1), "00/00/0000")) >= 0 Then
                                        Fase = 905
                                        PerX = TvX
                                        Exit For
                                    End If
                                End If
                            End If

                        Next TvX
                        Fase = 97

                        ' A filed range that fits no period is fatal. FataalFout is set and Exit
                        ' For leaves the file loop, so later files are not read, though the totals
                        ' and the comparison below still run.
                        If PerX = 99 Then
                            Lte = "FATAAL: PERIODE KLOPT NIET:  Van " & Mid(Ber(Z1), P1, P2 - P1) & " tot " & Mid(Ber(Z2), P1, P2 - P1)
                            If Not LaSerie Then LL.Items.Add(LTe)
                            FataalFout = True
                            Exit For
                        Else
                            Fase = 99
                            LL.Items.Add(System.Environment.NewLine)
                            Lte = "Periode " & DoubleToString(PerX + 1) & " Van " + LaTv(PerX, 0) & " tot " & LaTv(PerX, 1)
                            If Not LaSerie Then LL.Items.Add(LTe)

                            Fase = 10
                            ' Only periods before AangifteTijdvak are counted. A file for a later
                            ' period is placed and logged, but its amounts are ignored, and the
                            ' same test further down skips its corrections.
                            If PerX < AangifteTijdvak Then


                                ' The employer section is searched from the end-date line, and
                                ' Eindhtellen reads its totals for PerX between Z1 and Z2.
                                Z1 = ZoekInX("<CollectieveAangifte>", Z2, TA2)

                                If Z1 > 0 Then

                                    Z2 = ZoekInX("</CollectieveAangifte>", Z1, TA2)
                                    If Z2 > 0 Then
                                        Fase = 12
                                        ' argiften tellen in de info-array: Anoniem 0.
                                        ' getallen tellen
                                        Eindhtellen()
                                        ' Pensioenkosten tellen voor de EH
                                        Z3 = ZoekInX("<PkAgh>", Z1, Z2)

                                        If Z3 <> 0 Then
                                            PkA(0, 0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))

                                        End If
                                        Z3 = ZoekInX("<PkNwArbvOudWn>", Z1, Z2)
                                        If Z3 <> 0 Then
                                            Pk50(0, 0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
                                        End If
                                    End If
                                End If
                                Fase = 20

                                ' Visits each InkomstenverhoudingInitieel block in turn. Each pass
                                ' searches from the previous closing tag Z2 up to TA2, and the
                                ' loop ends when no further opening tag is found.
                                Do
                                    ' Normale wna's
                                    'nu data bepalen
                                    ErBnaam = Z2.ToString & "   " & TA2.ToString
                                    Z1 = ZoekInX("<InkomstenverhoudingInitieel>", Z2, TA2)
                                    Fase = 3200
                                    If Z1 > 0 Then
                                        Z2 = ZoekInX("</InkomstenverhoudingInitieel>", Z1, TA2)
                                        Fase = 3203
                                        If Z2 > 0 Then

                                            Fase = 3204
                                            'NB sofinr kan eewiglang zijn: alle 50 bytes meenemen.
                                            Fase = 3224
                                            ' Eerst uitzoeken welke werknemer dit is
                                            ' 0= niets, 1--: 1-heid, 9998: Logisal lid zonder sofinr?,
                                            Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                                            ZoekSofi = Ber(Z3)
                                            'P1 staat nu op begin zoekobject
                                            If Z3 > 0 Then
                                                EmpX = 0 'iig gen eerste werknemer
                                                EmpY = 0 ' geen 2e gevonden
                                                EmpZ = 0 ''Ook geen (meer) mogelijks bij de tweede
                                                ' Collects up to three current employees whose
                                                ' SofiDex entry, padded with spaces and cut to nine
                                                ' characters, equals the filed value: the first goes
                                                ' in EmpX, the second in EmpY and the third in EmpZ,
                                                ' after which the scan stops. Only a filed value of
                                                ' exactly nine characters can match, since the left
                                                ' side is always nine characters long.
                                                For teller As Integer = 1 To 9999
                                                    '9 pos lang tegen onzin
                                                    If Microsoft.VisualBasic.Left(SofiDex(teller) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then
                                                        If EmpX = 0 Then
                                                            EmpX = teller
                                                        ElseIf EmpY = 0 Then
                                                            EmpY = teller
                                                        Else
                                                            EmpZ = teller
                                                            Exit For
                                                        End If
                                                    End If
                                                Next teller
                                                Fase = 3236
                                                ' No current employee has the filed number, so the
                                                ' block is counted as a withdrawal for this period
                                                ' and the employee is taken from PersNr instead.
                                                ' When characters 4 and 5 are EM, the last four
                                                ' characters are the employee number, so xxxEM0012
                                                ' gives 12; otherwise the fallback index 9998 is
                                                ' used.
                                                If EmpX = 0 Then
                                                    Oude = "Sofinr " & Mid(Ber(Z3), P1, P2 - P1)
                                                    Oude &= " niet gevonden bij huidige werknemers."
                                                    If Not LaSerie Then
                                                        LL.Items.Add(Oude)
                                                    End If
                                                    IntrekTeller(PerX) = IntrekTeller(PerX) + 1

                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                    If Z3 > 0 Then
                                                        Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                        If Mid(Oude, 4, 2) = "EM" Then
                                                            EmpX = ConvertToInt32(Microsoft.VisualBasic.Right(Oude, 4))
                                                            Oude = "Gevonden PersNr 4 = " & Oude
                                                            If Not LaSerie Then
                                                                LL.Items.Add(Oude)
                                                            End If
                                                            Histtellen()
                                                        Else
                                                            EmpX = 9998

                                                            Oude = "GEEN LOGISAL WERKNEMER " & Oude & " GEZET OP 9998"
                                                            If Not LaSerie Then
                                                                LL.Items.Add(Oude)
                                                            End If
                                                            Histtellen()
                                                        End If

                                                    End If
                                                    ' Stores this block's NumIV, SofiNr and PersNr in
                                                    ' the withdrawal slot just added by raising
                                                    ' IntrekTeller(PerX). Histtellen, which runs before
                                                    ' it, does not move Z1 or Z2, so the same block is
                                                    ' read.
                                                    IntrekRubs()
                                                Else
                                                    Fase = 3251
                                                    ' When more than one employee shares the number, the
                                                    ' one whose SofiDex ends in the same four characters
                                                    ' as PersNr wins. EmpZ is tried before EmpY, so EmpY
                                                    ' wins when both match, and EmpX stays when neither
                                                    ' does.
                                                    If EmpZ > 0 Then
                                                        Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                        If Z3 > 0 Then

                                                            If Microsoft.VisualBasic.Right(SofiDex(EmpZ), 4) = Microsoft.VisualBasic.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                EmpX = EmpZ
                                                            End If
                                                        End If

                                                    End If
                                                    If EmpY > 0 Then
                                                        Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                        If Z3 > 0 Then

                                                            If Microsoft.VisualBasic.Right(SofiDex(EmpY), 4) = Microsoft.VisualBasic.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                EmpX = EmpY
                                                            End If
                                                        End If
                                                    End If

                                                    ' An EM-form PersNr overrides the match by number.
                                                    ' When its last four digits differ from EmpX, for
                                                    ' example 0012 against an EmpX of 7, EmpX becomes
                                                    ' 12, and the block is also counted and stored as a
                                                    ' withdrawal.
                                                    Fase = 3263
                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                    If Z3 > 0 AndAlso Mid(Mid(Ber(Z3), P1, P2 - P1), 4, 2) = "EM" Then
                                                        Oude = Microsoft.VisualBasic.Right(Mid(Ber(Z3), P1, P2 - P1), 4)
                                                        If Val(Oude) <> EmpX Then
                                                            Lte = "Sofinr " & SofiDex(EmpX) & " hoort bij " & IntegerToString(EmpX) & " en opgaaf hoort bij " & Oude
                                                            If Not LaSerie Then LL.Items.Add(Lte)
                                                            EmpX = ConvertToInt32(Oude)
                                                            IntrekTeller(PerX) = IntrekTeller(PerX) + 1
                                                            IntrekRubs()

                                                        End If
                                                    End If

                                                    Fase = 3277
                                                    ' Marks the employee as covered by a filed return;
                                                    ' Histtellen then stores the filed premiums and
                                                    ' bases for EmpX and PerX.
                                                    EmpsDone(EmpX) = True
                                                    Lte = ZoekSofi & " = " & SofiDex(EmpX) & " = " & Microsoft.VisualBasic.Right(DoubleToString(10000 + EmpX), 4)
                                                    If Not LaSerie Then LL.Items.Add(LTe)
                                                    Refresh()

                                                    Fase = 22
                                                    Histtellen()

                                                End If
                                            Else
                                                'Geen Sofinr
                                                Fase = 3281
                                                ' Without a SofiNr the block is first counted as a
                                                ' withdrawal. When PersNr turns out to be EM-form,
                                                ' the count is taken back. A block that falls back
                                                ' to 9998 keeps the count and has its details stored
                                                ' by IntrekRubs.
                                                IntrekTeller(PerX) = IntrekTeller(PerX) + 1

                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)

                                                If Z3 > 0 Then

                                                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                                                    If Mid(Oude, 4, 2) = "EM" Then
                                                        'Het begint met EM
                                                        Fase = 3291

                                                        EmpX = ConvertToInt32(Microsoft.VisualBasic.Right(Oude, 4))
                                                        Oude = "Gevonden PersNr 5= " & Oude
                                                        If Not LaSerie Then LL.Items.Add(Oude)
                                                        EmpsDone(EmpX) = True
                                                        IntrekTeller(PerX) = IntrekTeller(PerX) - 1

                                                        Histtellen()
                                                    Else
                                                        Fase = 3301
                                                        EmpX = 9998

                                                        Oude = "GEEN LOGISAL WERKNEMER " & Oude & " GEZET OP 9998"
                                                        If Not LaSerie Then LL.Items.Add(Oude)
                                                        Histtellen()
                                                        IntrekRubs()
                                                    End If

                                                End If
                                            End If
                                        End If
                                    End If
                                    ' Keeps the last log line in view.
                                    LL.SelectedIndex = LL.Items.Count - 1
                                Loop While Z1 <> 0

                            End If
                        End If

                    End If
                    '******************* Hier eindigt nu het Al/Last controleheid
                    'Z2 staat al achter einde collectieve Aangifte
                    Fase = 29
                    If PerX < AangifteTijdvak Then
                        Fase = 30
                        CorrX = 0
                        Fase = 32
                        Do
                            Z1 = ZoekInX("<TijdvakCorrectie>", TA2, BerLaatste)
                            If Z1 > 0 Then CorrX = CorrX + 1
                            TA2 = Z1 + 1
                        Loop While Z1 > 0
                        Fase = 34
                        Co2 = TA2
                        ' Each pass bounds one correction block with Co1..Co2 and searches for the
                        ' next one from Co2. A block with a missing date, or with a date range
                        ' that fits no period, ends this correction loop, but the file loop goes
                        ' on to the next file.
                        For Cx As Integer = 1 To CorrX
                            Ct = Cx
                            Co1 = ZoekInX("<TijdvakCorrectie>", Co2, BerLaatste)
                            Co2 = ZoekInX("</TijdvakCorrectie>", Co1, BerLaatste)
                            If Co1 = 0 Or Co2 = 0 Then
                                Fase = 36
                                LTe = "Geen element TijdvakCorrectie gevonden."
                                If Not LaSerie Then LL.Items.Add(LTe)
                            Else
                                Fase = 38
                                If Not LaSerie Then
                                    LTe = "Begin Tijdvakcorrectie op " & IntegerToString(Co1)
                                    LL.Items.Add(LTe)
                                    LTe = "Eind Tijdvakcorrectie op " & IntegerToString(Co2)
                                    LL.Items.Add(LTe)
                                End If
                                Fase = 40
                                Z1 = ZoekInX("<DatAanvTv>", Co1, Co2)
                                If Z1 = 0 Then Exit For
                                Z2 = ZoekInX("<DatEindTv>", Co1, Co2)
                                If Z2 = 0 Then Exit For
                                PerX = 99
                                Fase = 42
                                ' Same containment test as for the period return: the first period
                                ' whose LaTv range holds both filed dates.
                                For TvX = 0 To 12
                                    If IsDatum(LaTv(TvX, 0)) And IsDatum(LaTv(TvX, 1)) _
                                        AndAlso DateDiff("d", CDatum(LaTv(TvX, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")) >= 0 _
                                        AndAlso DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTv(TvX, 1), "00/00/0000")) >= 0 Then
                                        PerX = TvX
                                        Exit For
                                    End If
                                Next TvX
                                Fase = 44
                                If PerX = 99 Then
                                    LTe = "FATAAL: PERIODE KLOPT NIET:  Van " & Mid(Ber(Z1), P1, P2 - P1) & " tot " & Mid(Ber(Z2), P1, P2 - P1)
                                    If Not LaSerie Then LL.Items.Add(LTe)
                                    FataalFout = True
                                    Exit For
                                End If
                                Fase = 46
                                LTe = "Periode " & DoubleToString(PerX + 1) & " Van " & LaTv(PerX, 0) & " tot " & LaTv(PerX, 1)
                                If Not LaSerie Then LL.Items.Add(LTe)
                                Fase = 48
                                ' Visits every income-relation block in the correction. Blocks
                                ' whose closing line contains "intrekking", in any letter case,
                                ' are left for the withdrawal pass below, so only the other blocks
                                ' are counted here.
                                Do
                                    Z1 = ZoekInX("<Inkomstenverhouding", Z2, Co2)
                                    If Z1 > 0 Then
                                        Z2 = ZoekInX("</Inkomstenverhouding", Z1, Co2)
                                        If InStr(Ber(Z2), "intrekking", CompareMethod.Text) <= 0 AndAlso Z2 > 0 Then
                                            Z3 = ZoekInX("<LbTab>", Z1, Z2)
                                            If Z3 > 0 Then
                                                ' For LbTab 940 the employee is found from
                                                ' characters 6 to 9 of PersNr, compared as numbers
                                                ' with EmpDex, so xxxEM0012 matches an EmpDex entry
                                                ' of 12. Without a PersNr the block is counted under
                                                ' 9998. HistTelCorr is raised only for the duration
                                                ' of each Histtellen call in this correction pass.
                                                If Mid(Ber(Z3), P1, P2 - P1) = "940" Then
                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                    If Z3 > 0 Then
                                                        Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                        Oude = Mid(Oude, 6, 4)
                                                        For teller As Integer = 1 To EmpLaatste
                                                            If Val(EmpDex(teller)) = Val(Oude) Then
                                                                EmpX = ConvertToInt32(EmpDex(teller))
                                                                EmpsDone(EmpX) = True
                                                                If Not LaSerie Then
                                                                    LTe = "Anoniem " & EmpDex(teller)
                                                                    LL.Items.Add(LTe)
                                                                End If
                                                                Refresh()
                                                                Fase = 22
                                                                HistTelCorr = True
                                                                Histtellen()
                                                                HistTelCorr = False
                                                                Exit For
                                                            End If
                                                        Next teller
                                                    Else
                                                        EmpX = 9998
                                                        Oude = "GEEN LOGISAL WERKNEMER " & Oude & " GEZET OP 9998"
                                                        If Not LaSerie Then LL.Items.Add(Oude)
                                                        HistTelCorr = True
                                                        Histtellen()
                                                        HistTelCorr = False
                                                    End If
                                                Else
                                                    ' Otherwise the employee is matched by SofiNr
                                                    ' exactly as in the period return above. This
                                                    ' includes the PersNr tie-break, the PersNr
                                                    ' override, and the withdrawal count when no
                                                    ' employee matches.
                                                    Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                                                    ZoekSofi = Ber(Z3)
                                                    Fase = 50
                                                    If Z3 > 0 Then
                                                        LTe = IntegerToString(Z3) & " <SofiNr> In correctiedeel "
                                                        If Not LaSerie Then
                                                            LL.Items.Add(LTe)
                                                            LL.Items.Add(Mid(Ber(Z3), P1, P2 - P1))
                                                        End If
                                                        EmpX = 0
                                                        EmpY = 0
                                                        EmpZ = 0
                                                        For teller As Integer = 1 To 9999
                                                            If Microsoft.VisualBasic.Left(SofiDex(teller) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then
                                                                If EmpX = 0 Then
                                                                    EmpX = teller
                                                                ElseIf EmpY = 0 Then
                                                                    EmpY = teller
                                                                Else
                                                                    EmpZ = teller
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next teller
                                                        If EmpX = 0 Then
                                                            Oude = "UIt Correctiedeel: Sofinr " & Mid(Ber(Z3), P1, P2 - P1)
                                                            Oude &= " niet gevonden bij huidige werknemers."
                                                            If Not LaSerie Then LL.Items.Add(Oude)
                                                            IntrekTeller(PerX) = IntrekTeller(PerX) + 1
                                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                            If Z3 > 0 Then
                                                                Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                                If Mid(Oude, 4, 2) = "EM" Then
                                                                    EmpX = ConvertToInt32(Microsoft.VisualBasic.Right(Oude, 4))
                                                                    Oude = "Gevonden PersNr 1 = " & Oude
                                                                    If Not LaSerie Then LL.Items.Add(Oude)
                                                                    HistTelCorr = True
                                                                    Histtellen()
                                                                    HistTelCorr = False
                                                                Else
                                                                    EmpX = 9998
                                                                    If Not LaSerie Then
                                                                        Oude = "GEEN LOGISAL WERKNEMER " & Oude & " GEZET OP 9998"
                                                                        LL.Items.Add(Oude)
                                                                    End If
                                                                    HistTelCorr = True
                                                                    Histtellen()
                                                                    HistTelCorr = False
                                                                End If
                                                            End If
                                                            IntrekRubs()
                                                        Else
                                                            If EmpZ > 0 Then
                                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                If Z3 > 0 AndAlso Microsoft.VisualBasic.Right(SofiDex(EmpZ), 4) = Microsoft.VisualBasic.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                    EmpX = EmpZ
                                                                End If
                                                            End If
                                                            If EmpY > 0 Then
                                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                If Z3 > 0 AndAlso Microsoft.VisualBasic.Right(SofiDex(EmpY), 4) = Microsoft.VisualBasic.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                    EmpX = EmpY
                                                                End If
                                                            End If
                                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                            If Z3 > 0 AndAlso Mid(Mid(Ber(Z3), P1, P2 - P1), 4, 2) = "EM" Then
                                                                Oude = Microsoft.VisualBasic.Right(Mid(Ber(Z3), P1, P2 - P1), 4)
                                                                If Val(Oude) <> EmpX Then
                                                                    If Not LaSerie Then
                                                                        LTe = "Sofinr " & SofiDex(EmpX) & " hoort bij " & IntegerToString(EmpX) & " en opgaaf hoort bij " & Oude
                                                                        LL.Items.Add(LTe)
                                                                    End If
                                                                    EmpX = ConvertToInt32(Oude)
                                                                    IntrekTeller(PerX) = IntrekTeller(PerX) + 1
                                                                    IntrekRubs()
                                                                End If
                                                            End If
                                                            Fase = 52
                                                            If Not LaSerie Then
                                                                LTe = ZoekSofi & " = " & SofiDex(EmpX) & Microsoft.VisualBasic.Right(DoubleToString(10000 + EmpX), 4)
                                                                LL.Items.Add(LTe)
                                                                Refresh()
                                                            End If
                                                            Fase = 54
                                                            HistTelCorr = True
                                                            Histtellen()
                                                            EmpsDone(EmpX) = True
                                                            HistTelCorr = False
                                                        End If
                                                    Else
                                                        ' Without a SofiNr, the PersNr digits are matched
                                                        ' against EmpDex, as in the LbTab 940 case.
                                                        Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                        If Z3 > 0 Then
                                                            Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                            Oude = Mid(Oude, 6, 4)
                                                            For teller As Integer = 1 To EmpLaatste
                                                                If Val(EmpDex(teller)) = Val(Oude) Then
                                                                    EmpX = ConvertToInt32(EmpDex(teller))
                                                                    EmpsDone(EmpX) = True
                                                                    If Not LaSerie Then
                                                                        LTe = "Anoniem " & EmpDex(teller)
                                                                        LL.Items.Add(LTe)
                                                                        Refresh()
                                                                    End If
                                                                    Fase = 22
                                                                    HistTelCorr = True
                                                                    Histtellen()
                                                                    HistTelCorr = False
                                                                    Exit For
                                                                End If
                                                            Next teller
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                    LL.SelectedIndex = LL.Items.Count - 1
                                Loop While Z1 <> 0
                                Fase = 60
                                ' Corrected employer totals for the period. Eindhtellen assigns
                                ' rather than adds, so these values replace those read from the
                                ' period return.
                                Z1 = ZoekInX("<CollectieveAangifte>", Co1, Co2)
                                If Z1 > 0 Then
                                    Z2 = ZoekInX("</CollectieveAangifte>", Co1, Co2)
                                    If Z2 > 0 Then
                                        Fase = 62
                                        Eindhtellen()
                                        Z3 = ZoekInX("<PkAgh>", Z1, Z2)
                                        If Z3 <> 0 Then
                                            PkA(0, 0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
                                        End If
                                        Z3 = ZoekInX("<PkNwArbvOudWn>", Z1, Z2)
                                        If Z3 <> 0 Then
                                            Pk50(0, 0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
                                        End If
                                    Else
                                        LTe = "NIET AANWEZIG SECTIE /COLLECTIEVE AANGIFTE. BEL RENVOFEN."
                                        If Not LaSerie Then LL.Items.Add(LTe)
                                    End If
                                End If
                                ' Withdrawal pass. It runs only when a CollectieveAangifte was
                                ' found in this correction, because the loop tests Z1 from that
                                ' search. Each InkomstenverhoudingIntrekking block is searched
                                ' from the previous block's closing tag, starting at Co1.
                                Fase = 70
                                Z2 = Co1
                                Do While Z1 > 0
                                    J1 = Z2
                                    Z1 = ZoekInX("<InkomstenverhoudingIntrekking>", J1, Co2)
                                    If Z1 > 0 Then
                                        Z2 = ZoekInX("</InkomstenverhoudingIntrekking>", Z1, Co2)
                                        If Z2 > 0 Then
                                            Fase = 74
                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                            If Z3 <> 0 Then
                                                Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                ' Removes every stored withdrawal record with this
                                                ' PersNr for the period, by shifting later slots
                                                ' down one and lowering the count, and repeats until
                                                ' a full scan finds none. Example: records A, B, A
                                                ' with PersNr A become B, A after the first scan and
                                                ' B after the second, and the third scan stops.
                                                Do
                                                    Fout = 0
                                                    For teller As Integer = 1 To IntrekTeller(PerX)
                                                        If Oude = IntrekP(PerX, teller) Then
                                                            For Xx = teller To IntrekTeller(PerX)
                                                                IntrekP(PerX, Xx) = IntrekP(PerX, Xx + 1)
                                                                IntrekS(PerX, Xx) = IntrekS(PerX, Xx + 1)
                                                                IntrekN(PerX, Xx) = IntrekN(PerX, Xx + 1)
                                                            Next Xx
                                                            IntrekTeller(PerX) = IntrekTeller(PerX) - 1
                                                            Fout = 1
                                                            Exit For
                                                        End If
                                                    Next teller
                                                Loop While Fout = 1
                                                Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                ' For an EM-form PersNr, the last five characters
                                                ' are searched for between Co1 and this block. When
                                                ' they occur there, the number is used again in the
                                                ' same correction and nothing is cleared; otherwise
                                                ' IntrekTellen zeroes the employee's amounts.
                                                If Mid(Oude, 4, 2) = "EM" Then
                                                    Xyz = 0
                                                    Xyz = ZoekInX(Microsoft.VisualBasic.Right(Oude, 5), Co1, Z1)
                                                    EmpX = ConvertToInt32(Microsoft.VisualBasic.Right(Oude, 4))
                                                    Oude = "Gevonden PersNr 2 = " & Oude
                                                    If Not LaSerie Then LL.Items.Add(Oude)
                                                    If Xyz > 0 And Xyz <= Z3 Then
                                                        If Not LaSerie Then LL.Items.Add("Nummer wordt weer gebruikt: Niet intrekken.")
                                                    Else
                                                        If Not LaSerie Then LL.Items.Add("Intrekken.")
                                                        IntrekTellen()
                                                    End If
                                                Else
                                                    EmpX = 9998
                                                    Oude = "GEEN LOGISAL WERKNEMER " & Oude & " GEZET OP 9998"
                                                    If Not LaSerie Then LL.Items.Add(Oude)
                                                    IntrekTellen()
                                                End If
                                            End If
                                        End If
                                    End If
                                Loop
                            End If
                        Next Cx
                    End If

                End If 'Onjuist LbNr
                LL.SelectedIndex = LL.Items.Count - 1
            Next Nr
            ' Restores the full file list saved in XLH, undoing the selection made above.
            For Xw = 1 To XLHlaatste
                XLHs(Xw) = XLH(Xw)
            Next

            Fase = 70
            If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
            LL.Items.Add("Totalen tellen ... Moment aub")
            LL.SelectedIndex = LL.Items.Count - 1
            Refresh()

            Fase = 72
            'Totalen tellen
            Fase = 72
            ' Adds every employee's PA values into employee slot 0 for each period and product
            ' code, in all four columns. Columns 0 and 3 hold the filed premium and basis written
            ' by Histtellen; the comparison below treats columns 1 and 2 as the current premium
            ' and basis.
            For z As Integer = 1 To 9999
                For q As Integer = 0 To 12
                    For internal As Integer = 1 To PCodelaatste
                        If z = 1 And q = 0 And internal = 49 Then Oude = ""
                        PA(internal, 0, 0, q) = PA(internal, 0, 0, q) + PA(internal, 0, z, q)
                        PA(internal, 1, 0, q) = PA(internal, 1, 0, q) + PA(internal, 1, z, q)
                        PA(internal, 2, 0, q) = PA(internal, 2, 0, q) + PA(internal, 2, z, q)
                        PA(internal, 3, 0, q) = PA(internal, 3, 0, q) + PA(internal, 3, z, q)
                    Next internal
                Next q
            Next z
            getal = PA(11, 3, 0, 0)

            Fase = 76
            'Nu controleren op verschillen tussen vorige en nieuwe pr opgaaf per tvperiode
            Fase = 78
            Refresh()

            Fase = 80
            ' Compares filed with current totals for each period below AangifteTijdvak. A period
            ' marked 4 in TeKorrigerenTV is only logged. For the other periods, any product code
            ' except S0027-1080 marks the period with 1 when the premium differs by more than
            ' 0.05, or when the basis differs by more than 1 while both premiums are non-zero.
            ' Example: a current 120.00 against a filed 119.90 differs by 0.10 and marks the
            ' period; a basis of 5000 against 4999.50 does not.
            For Nr As Integer = 0 To AangifteTijdvak - 1
                Xnr = Nr
                If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
                Refresh()
                If TeKorrigerenTV(Xnr) = 4 Then
                    LTe = "Periode " & IntegerToString(Xnr) & " wordt op uw verzoek geheel opnieuw aangegeven."
                    LL.Items.Add(LTe)
                Else

                    Fase = 82
                    For internal As Integer = 1 To PCodelaatste
                        If ProductCode(internal) <> "S0027-1080" Then

                            If Math.Abs(PA(internal, 1, 0, Xnr) - PA(internal, 0, 0, Xnr)) > 0.05 Then
                                TeKorrigerenTV(Xnr) = 1
                                Lte = ProductCode(internal) & " Per:" & (Xnr + 1).ToString & " Premie nu: " & DoubleToString(PA(internal, 1, 0, Xnr)) & _
                                      " Aangegeven: " & DoubleToString(PA(internal, 0, 0, Xnr))
                                LL.Items.Add(LTe)
                            End If
                            If internal = 49 Or internal = 67 And Xnr = 0 Then Oude = ""
                            If Math.Abs(PA(internal, 2, 0, Xnr) - PA(internal, 3, 0, Xnr)) > 1 _
                                AndAlso PA(internal, 1, 0, Xnr) <> 0 And PA(internal, 0, 0, Xnr) <> 0 Then
                                TeKorrigerenTV(Xnr) = 1
                                Lte = ProductCode(internal) & " Per:" & (Xnr + 1).ToString & " Grondslag nu: " & DoubleToString(PA(internal, 2, 0, Xnr)) & _
                                      " Aangegeven: " & DoubleToString(PA(internal, 3, 0, Xnr))
                                LL.Items.Add(LTe)
                            End If
                        End If
                    Next internal
                End If
            Next Nr
            LL.SelectedIndex = LL.Items.Count - 1
            Refresh()


            Fase = 94
            ' Every period marked 1 to 3 is reported, and the user is asked whether to stop. Yes
            ' closes the earlier forms and this one, clears the open-module flag for this user and
            ' quits, so the user can restart with that period.
            For Xyz = 0 To AangifteTijdvak - 1
                If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1
                Refresh()
                If TeKorrigerenTV(Xyz) > 0 And TeKorrigerenTV(Xyz) < 4 Then
                    LTe = "Van tijdvak " & LaTv(Xyz, 0) & " tm " & LaTv(Xyz, 1) & " dient u een nieuwe aangifte in te dienen."
                    LL.Items.Add(LTe)
                    Refresh()

                    Oude = "LogiSal heeft een verschil gevonden in tijdvak " & LaTv(Xyz, 0) & " t/m " & LaTv(Xyz, 1)
                    Oude &= vbCr
                    Oude &= "Het dringende advies is om dit tijdvak opnieuw in te dienen. Correcties worden vanaf 2014 niet meer meegenomen."
                    Oude &= vbCr
                    Oude &= "Wilt u stoppen en eerst voor dat tijdvak een nieuwe aangifte maken?"
                    MessKop = "Verschil gevonden"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Antw = System.Windows.Forms.DialogResult.Yes Then
                        MsgBox("De module wordt gesloten. U wordt verzocht de module opnieuw op te starten en die periode te doen.")
                        LL.Items.Clear()
                        Frm2Log1.Close()
                        Frm0WgKies.Close()
                        Frm1Tijdvak.Close()
                        Close()
                        SchrijfOpenModuleFix(False, "PensioenAangifte" & gebruiker.loginNaam)
                        QuitApplication()
                    End If
                End If
            Next Xyz

            Fase = 98
            ' In a series run (LaSerie) the final bar update and message are left out.
            If Not LaSerie Then
                PB1.Value = PB1.Maximum
                LTe = "Klaar. Klik op Volgende."
                LL.Items.Add(LTe)
                LL.SelectedIndex = LL.Items.Count - 1
                Refresh()
            End If

        Catch myerror As Exception
            ErModule = "PaSaTkp - FrmLog2 - Sub Log2Actief"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Copies NumIV, SofiNr and PersNr from the current block Z1..Z2 into the slot numbered
    ''' IntrekTeller(PerX) for period PerX, so the caller must raise that counter first. A tag that
    ''' is not found leaves the slot's old value, and Z3 is overwritten. The withdrawal pass in the
    ''' correction section later removes records by their PersNr.
    ''' </summary>
    Sub IntrekRubs()
        Try
            Z3 = ZoekInX("<NumIV>", Z1, Z2)
            If Z3 > 0 Then
                IntrekN(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, P2 - P1)
            End If
            Z3 = ZoekInX("<SofiNr>", Z1, Z2)
            If Z3 > 0 Then
                IntrekS(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, P2 - P1)
            End If
            Z3 = ZoekInX("<PersNr>", Z1, Z2)
            If Z3 > 0 Then
                IntrekP(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, P2 - P1)
            End If
        Catch myerror As Exception
            ErModule = "PaSaTkp - FrmLog2 - SubIntrekRubs"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Stores the filed premium and pension basis of employee EmpX for period PerX from each
    ''' Pensioengegevens block between Z1 and Z2. The layout of each block is taken as fixed: the
    ''' fund code sits three lines after the opening tag, the premium five lines after it, and PgLn
    ''' is looked for within six lines. Values are assigned, not added, so a later block for the
    ''' same code, employee and period replaces an earlier one.
    ''' </summary>
    Sub Histtellen()
        Dim W As String
        Dim Y As Integer
        Dim Xl, Xw As Integer

        Try
            Xl = 0 ' horizontaal deel
            W = ""
            Y = 0
            Xw = 0

            Fase = 631

            'EH en Werknemers staat in de array

            'Hier de gegevens van de ~werknemers mee verwerken
            Fase = 635
            Xl = Z1
            Do
                Fase = 637
                Z3 = 0

                Z3 = ZoekInX("<Pensioengegevens>", Xl, Z2)
                If Z3 > 0 Then

                    Fase = 639

                    ' Cuts the first 12 and last 13 characters off the line, so a 30-character
                    ' line gives the 5 characters starting at position 13. The product code to
                    ' match is UitvoerderFondscode, a dash and this text.
                    W = Mid(Ber(Z3 + 3), 13, Len(Ber(Z3 + 3)) - 25)
                    For Y = 1 To PCodelaatste
                        Fase = 643

                        If ProductCode(Y) = UitvoerderFondscode & "-" & W Then
                            ' Same approach for the premium line, with the first 8 and last 9
                            ' characters dropped.
                            PA(Y, 0, EmpX, PerX) = Val(Mid(Ber(Z3 + 5), 9, Len(Ber(Z3 + 5)) - 17))
                            Xw = ZoekInX("<PgLn>", Z3, Z3 + 6)
                            If Xw <> 0 Then
                                PA(Y, 3, EmpX, PerX) = Val(Mid(Ber(Xw), P1, P2 - P1))
                            End If
                            If Y = 11 And EmpX = 1 And PerX = 0 Then
                                getal = PA(Y, 3, EmpX, PerX)
                                Oude = ""
                            End If
                            Exit For
                        End If
                    Next Y
                    ' PH
                    Fase = 647
                    ' The next search starts six lines on, past this block.
                    Xl = Z3 + 6

                    Fase = 649

                    ' Written to the log whether or not LaSerie is set.
                    LL.Items.Add(W & " Wn " & EmpDex(EmpX) & " Per " & DoubleToString(PerX + 1) & " Prem " & DoubleToString(PA(Y, 0, EmpX, PerX)))

                End If
            Loop While Z3 <> 0

        Catch myerror As Exception
            ErModule = "PaSaTkp - FrmLog2 - Sub HistTellen"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Copies the employer-level amounts for period PerX from the tags found between Z1 and Z2 into
    ''' slot 0 of each array. A tag that is not found leaves the stored value as it was, and Z3 is
    ''' overwritten.
    ''' </summary>
    Sub Eindhtellen()
        Try
            Z3 = ZoekInX("<EHFeest>", Z1, Z2)
            If Z3 <> 0 Then
                EHFeest(0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))

            End If
            Z3 = ZoekInX("<EHLnNat>", Z1, Z2)
            If Z3 <> 0 Then
                EHLnNat(0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))

            End If
            Z3 = ZoekInX("<EHlnBestKar>", Z1, Z2)
            If Z3 <> 0 Then
                EHlnBestKar(0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Z3 = ZoekInX("<EHPubUitk>", Z1, Z2)
            If Z3 <> 0 Then
                EHPublUitk(0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Z3 = ZoekInX("<EHBmVerg>", Z1, Z2)
            If Z3 <> 0 Then
                EHBmVerg(0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Z3 = ZoekInX("<EHVUT>", Z1, Z2)
            If Z3 <> 0 Then
                EHVUT(0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Z3 = ZoekInX("<EhOvsFrfWrkkstrg>", Z1, Z2)
            If Z3 <> 0 Then
                EHwerk(0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Z3 = ZoekInX("<EHGebrAuto>", Z1, Z2)
            If Z3 <> 0 Then
                EHGebrAuto(0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Z3 = ZoekInX("<PsehHgLn>", Z1, Z2)
            If Z3 <> 0 Then
                PsehHgLn(0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Z3 = ZoekInX("<AVZeev>", Z1, Z2)
            If Z3 <> 0 Then
                AVZeev(0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Z3 = ZoekInX("<VrlAVSO>", Z1, Z2)
            If Z3 <> 0 Then
                VrlAVSO(0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Z3 = ZoekInX("<PkAgh>", Z1, Z2)
            If Z3 <> 0 Then
                PkA(0, 0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
            Z3 = ZoekInX("<PkNwArbvOudWn>", Z1, Z2)
            If Z3 <> 0 Then
                Pk50(0, 0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
            End If
        Catch myerror As Exception
            ErModule = "PaSaTkp - FrmLog2 - Sub EindhTellen"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Clears, for employee EmpX, slot 0 of each listed amount array in period PerX and in every
    ''' earlier period. With PerX 2, periods 2, 1 and 0 are zeroed, while later periods keep their
    ''' values. Columns 0 to 3 of PrWgf are cleared as well.
    ''' </summary>
    Sub IntrekTellen()
        ' Alle hulpbedragen op 0 zetten
        Try
            For q As Integer = PerX To 0 Step -1
                LnLbPh(0, EmpX, q) = 0
                LnSV(0, EmpX, q) = 0
                LnTabBB(0, EmpX, q) = 0
                VakBsl(0, EmpX, q) = 0
                OpgRchtVakbsl(0, EmpX, q) = 0
                ExtrSal(0, EmpX, q) = 0
                VerstrAanv(0, EmpX, q) = 0
                OpgRchtExtrSal(0, EmpX, q) = 0
                LnInGld(0, EmpX, q) = 0
                WrdLn(0, EmpX, q) = 0
                LnOwrk(0, EmpX, q) = 0
                IngLbPh(0, EmpX, q) = 0
                PrWAOAof(0, EmpX, q) = 0
                PrWgaWhk(0, EmpX, q) = 0
                PrAwf(0, EmpX, q) = 0
                BijdrZvw(0, EmpX, q) = 0
                WghZvw(0, EmpX, q) = 0
                Reisk(0, EmpX, q) = 0
                VerrArbKrt(0, EmpX, q) = 0
                AantSV(0, EmpX, q) = 0
                AantVerlU(0, EmpX, q) = 0
                CtrctLn(0, EmpX, q) = 0
                AantCtrctUrenPWk(0, EmpX, q) = 0
                For TvX As Integer = 0 To 3
                    PrWgf(0, EmpX, q, TvX) = 0
                    PrWgf(0, EmpX, q, TvX) = 0
                Next TvX

            Next q
        Catch myerror As Exception
            ErModule = "PaSaTkp - FrmLog2 - Sub Intrektellen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Leaves the program after writing the open-module flag for this user as False.
    ''' </summary>
    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try
            SchrijfOpenModuleFix(False, "PensioenAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch myerror As Exception
            ErModule = "PaSaTkp - FrmLog2 - CmdX_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Goes back to the employer choice after AlleVarLeeg runs. Closing this form runs FormClosed,
    ''' which undoes the year-correction step.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Fase = 0
            ErBnaam = ""
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch myerror As Exception
            ErModule = "PaSaTkp - FrmLog2 - Button1_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the check once, when the form is first shown. During an AllTheWay run the buttons stay
    ''' disabled while the check works. Afterwards, a fatal error keeps cmdOK disabled and shows a
    ''' warning; otherwise cmdOK is enabled, and an AllTheWay run presses it by itself. cmdX is
    ''' enabled again either way.
    ''' </summary>
    Private Sub Frm3Log2_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            PB1.Visible = True
            ToolStripStatusLabel1.Visible = False
            If AllTheWay Then
                cmdOK.Enabled = False
                cmdX.Enabled = False
                Button1.Enabled = False
            Else
                cmdOK.Enabled = True
                cmdX.Enabled = True
                Button1.Enabled = True
            End If
            If Not Act2Gedaan Then
                Act2Gedaan = True
                Log2Actief()

                Fase = 100
                If FataalFout Then
                    cmdOK.Enabled = False
                    MessKop = "Pensioenaangifte stopt"
                    MessBody = "Er zijn fatale fouten. U mag niet verder. Kijk in het logboek hieronder."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    cmdOK.Enabled = True

                    ' Calling the click handler directly runs the same checks as a user click,
                    ' including stopping the program when a year correction finds nothing to
                    ' correct.
                    If AllTheWay Then Call cmdOK_Click(sender, e)
                End If
                cmdX.Enabled = True
            End If
        Catch Myerror As Exception
            ErModule = "PaSaTkp - FrmLog2 - FrmLog2_Shown"
            ErPres()
        End Try
    End Sub

End Class
