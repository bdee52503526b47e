' Runs the second log step of the LIV count, which reads a set of wage-declaration XML files and
' totals them per employee and per declaration period. The count starts when the form is first
' shown. Log2Actief first marks periods already corrected in the current declaration. It then
' trims the file list so that only the last file per period remains, and loads each surviving file
' with LeesXML into Ber, searching it with ZoekInX. The hit lines Z1, Z2 and Z3 and the values
' EmpX and PerX are shared class-level state that Histtellen and BepaalTijdsduurfactor read, so
' they must be set before each call. After all files, totals are built per period and, in
' cumulatief mode, per year, and duplicate SofiDex entries are merged. A period that fits no row
' of LaTV sets FataalFout, which stops the file loop and keeps the Volgende button disabled.
Imports SelnoDor
Public Class Frm3Log2

    ''' <summary>
    ''' Set the first time Frm3Log2_Shown runs, so that Log2Actief and its additions into the shared
    ''' totals happen once per form instance. Without this guard, a second pass would add the same
    ''' amounts again in every array that uses +=.
    ''' </summary>
    Dim Act2Gedaan As Boolean
    Dim z6 As Integer
    ''' <summary>
    ''' Per-period sum of the PrWgf values of a collective section, indexed by PerX (0 to 12, room
    ''' for 13). A slot is set to zero each time a collective section for that period is read. A
    ''' later file or correction for the same period therefore replaces the sum rather than adding
    ''' to it.
    ''' </summary>
    Dim CollWgfTotaal() As Double = New Double(13) {}

    ''' <summary>
    ''' Resets the error context on close. AangifteTijdvak is lowered again only when JaarCorr is
    ''' True. In every other case the increment made in FrmLog2_Load stays in place after the form
    ''' has gone.
    ''' </summary>
    Private Sub FrmLog2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            Fase = 0
            ErBnaam = ""
            ' --------------------------
            ' Eventuele correctietijdvak met corrigeren van aangifte dan terugzetten
            If JaarCorr = True Then
                ' Pairs with the += 1 in FrmLog2_Load. Closing the form through CmdTerug_Click or
                ' cmdOK_Click also passes through here, so the pairing holds on those paths too.
                AangifteTijdvak -= 1
            End If

        Catch ex As Exception
            ErModule = "Liv - FrmLog2 - FrmLog2_FormClosed"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Makes Enter act as Tab between fields, and opens the help page for both F1 and F2. Fase and
    ''' ErBnaam are cleared first so that an error here is not reported with the context of an
    ''' earlier step.
    ''' </summary>
    Private Sub FrmLog2_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Fase = 0
        ErBnaam = ""
        Try

            If e.KeyCode = Keys.Enter Then
                ' SuppressKeyPress stops the Enter key from also reaching the focused control, so
                ' a button with focus is not clicked while focus moves on.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/specificatie-lkv-liv-en-jeugd-liv")

            End If

        Catch ex As Exception
            ErModule = "Liv - FrmLog2 - FrmLog2_KeyDown"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the window before the count starts in Frm3Log2_Shown. It sets the caption and intro
    ''' text in cumulatief mode and widens the period range by one.
    ''' </summary>
    Private Sub FrmLog2_Load(sender As Object, e As EventArgs) Handles Me.Load


        Try
            ' Each of these UI steps has its own empty Catch, so a failure there does not skip
            ' setting label3 and raising AangifteTijdvak below.
            Try
                Me.BringToFront()

            Catch ex As Exception

            End Try

            Try
                PB1.Visible = True

            Catch ex As Exception

            End Try

            If CumulatiefLA = True Then
                Me.Text = "Cumulatieve Specificatie LIV " & WgNr
                Oude = "Alle loonaangiften worden ingelezen en geteld."
                Oude = Oude & vbCr
                Oude = Oude & "Als dit klaar is verschijnt het overzicht in een print. "
            End If

            ' In non-cumulative mode Oude is not set here, so label3 shows whatever text that
            ' shared variable held when the form loaded.
            label3.Text = Oude
            ' Log2Actief reads only periods with PerX < AangifteTijdvak and walks TeKorrigerenTV
            ' from 0 to AangifteTijdvak - 1. Raising the value by one therefore takes the period
            ' with index equal to the old value into the count. For example, an old value of 3
            ' becomes 4, and periods 0 to 3 are counted.
            AangifteTijdvak += 1
        Catch ex As Exception
            ErModule = "Liv - FrmLog2 - FrmLog2_load"
            ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Does something only in cumulatief mode. It locks the three buttons, opens FrmPrLiv, unlocks
    ''' them and closes this form. In other modes a click changes nothing here.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try

            If CumulatiefLA = True Then
                cmdOK.Enabled = False
                cmdOK.Text = "Moment a.u.b."
                CmdTerug.Enabled = False
                cmdX.Enabled = False
                ' Refresh repaints the disabled buttons and the "Moment a.u.b." text before
                ' FrmPrLiv.Show, so the user sees the waiting state while the print form is being
                ' built.
                Me.Refresh()
                FrmPrLiv.Show()
                cmdOK.Enabled = True
                cmdOK.Text = "Volgende"
                CmdTerug.Enabled = True
                cmdX.Enabled = True
                Me.Close()
            End If

        Catch ex As Exception
            ErModule = "Liv - FrmLog2 - CmdOK_click"
            ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Does the whole count in one pass over module-level state. It marks corrected periods,
    ''' filters and reorders XLHs, and reads each file. It resolves the period and employee of every
    ''' income relation, hands the values to Histtellen, and then builds the period, year and
    ''' duplicate totals. It must run before cmdOK_Click opens the print. It returns early with
    ''' FataalFout set when a period cannot be placed.
    ''' </summary>
    Public Sub Log2Actief()


        Try
            ' Dit programma telt de opgaven in de XML-bestanden van de loonaangiften bijeen.
            '
            ' Acties:
            ' - Een voor een inlezen van de aangiften en het tijdvak bepalen.
            ' - Optellen per werknemer en per tijdvak, ook de tijdvakcorrecties.
            ' ---------------------------------------------------------------------------------------------------------

            Dim XLHsWit(UBound(XLHs)), XLHsReal(UBound(XLHs)) As String
            Dim LRWit, XX, JJ, GG, X As Integer
            ' Marks which period indices (0 to 13) already have a file during the filtering pass.
            ' This lets the backward walk keep one file per period.
            Dim HetTijdvak(13) As Boolean
            Fase = 1

            Me.Text = "LIV: tellen loonaangiften " & Jaar & "  " & WgNaam
            Fase = 2


            If LaSerie = False Then
                LTe = "Inlezen gedane aangiften"
                LL.Items.Add(LTe)
                Me.Refresh()
            End If

            PB1.Minimum = 0
            ' One step per file, plus the steps taken after the loop. Each increment is guarded by
            ' PB1.Value < PB1.Maximum, so extra steps never push the value past the maximum.
            PB1.Maximum = XLHlaatste + 1
            PB1.Value = 1

            ' ****************************************************************
            ' *   Opgaven waarvan het tijdvak al gecorrigeerd is             *
            ' ****************************************************************
            ' 
            Fase = 1000

            Dim Zy As Integer
            Dim Jaarloonopgaaf, Ramp As Boolean

            ' First pass over all files. Only files whose period code matches XmlAangTijdvak are
            ' opened. Each TijdvakCorrectie in such a file flags its corrected period in
            ' TeKorrigerenTV, which the step at Fase 90 uses when it adjusts TotTeBet.
            For XX = 1 To XLHlaatste
                Fase = 1009

                Zy = 0
                ' Characters 21 and 22 of the file name hold the period code. Values below 13 are
                ' used as they are, and values from 13 to 59 lose 40, so "43" gives 3. In this
                ' pass any higher code leaves Zy at 0, so such files compare as period 0.
                If Val(Mid(XLHs(XX), 21, 2)) < 13 Then
                    Zy = ConvertToInt32(Mid(XLHs(XX), 21, 2))
                ElseIf Val(Mid(XLHs(XX), 21, 2)) < 60 Then
                    Zy = ConvertToInt32(Mid(XLHs(XX), 21, 2)) - 40
                End If

                ' MID(XLHs(xx),21,2) is het tijdvak
                Fase = 1011
                ' Only files of the period that XmlAangTijdvak names are searched for corrections.
                If Zy = ConvertToInt32(XmlAangTijdvak) Then
                    Bnaam = Pad & WgNr & "\" & XLHs(XX)
                    ErBnaam = Bnaam
                    ' ===========================================================================
                    LeesXML(Bnaam, False)
                    ' ===========================================================================
                    TA2 = 1
                    Dim nn As Integer
                    nn = 0
                    Fase = 1014
                    ' Walks every TijdvakCorrectie element from TA2 to BerLaatste. TA2 moves to
                    ' the line after each hit, so the same element is not found twice, and the
                    ' loop ends when ZoekInX returns 0.
                    Do
                        nn = ZoekInX("<TijdvakCorrectie>", TA2, BerLaatste)

                        If nn > 0 Then
                            Fase = 40
                            Z1 = ZoekInX("<DatAanvTv>", nn, nn + 5)

                            If Z1 = 0 Then Exit For
                            Z2 = ZoekInX("<DatEindTv>", nn, nn + 5)
                            If Z2 = 0 Then Exit For
                            Fase = 1017
                            PerX = 99

                            ' Picks the first LaTV row whose start is on or before the
                            ' correction's DatAanvTv and whose end is on or after its DatEindTv,
                            ' so the corrected range lies inside that row. PerX stays at 99 when
                            ' no row fits.
                            For Gg2 = 0 To 12
                                If IsDatum(LaTV(Gg2, 0)) = True And IsDatum(LaTV(Gg2, 1)) = True Then
                                    z6 = ConvertToInt32(DateDiff("d", CDatum(LaTV(Gg2, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")))

                                    If DateDiff("d", CDatum(LaTV(Gg2, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")) >= 0 Then
                                        z6 = ConvertToInt32(DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(Gg2, 1), "00/00/0000")))

                                        If DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(Gg2, 1), "00/00/0000")) >= 0 Then
                                            PerX = Gg2


                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            Fase = 1021
                            If PerX >= 0 And PerX < 99 Then
                                LTe = "Reeds eerder (in dit tijdvak) gecorrigeerd periode " & DoubleToString(PerX + 1) & " Van " & LaTV(PerX, 0) & " tot " & LaTV(PerX, 1)

                                If LaSerie = False And CumulatiefLA = False Then LL.Items.Add(LTe)
                                ' A value above zero marks the period as already corrected in this
                                ' declaration. The final loop over periods below AangifteTijdvak
                                ' then subtracts the three premium discounts from TotTeBet for
                                ' that period.
                                TeKorrigerenTV(PerX) = 5

                            End If

                        End If
                        TA2 = nn + 1
                        Fase = 1027
                    Loop While nn > 0


                End If


            Next

            Fase = 1029

            ' Clears the search positions and the correction counter before the list is rebuilt.
            ' The main loop then starts from a known state.
            Z1 = 0 : TA2 = 0 : Ct = 0


            ' Converteren van de bestandsnamen in gesorteerde volgorde
            Fase = 21


            ' XLHs is cleared and refilled with the filtered list for the main loop, while
            ' XLHsReal keeps the full list so it can be put back afterwards. Both arrays are as
            ' large as XLHs.
            For S = 1 To XLHlaatste
                XLHsReal(S) = XLHs(S)
            Next S
            Fase = 23
            ' Blanks the first 100 slots. Slots 1 to LRWit are refilled below, so XLHs must have
            ' at least 100 slots and the trimmed list must fit inside them.
            For S = 1 To 100
                XLHs(S) = ""
            Next S
            Fase = 25
            If XLHlaatste > 0 Then
                JJ = 1
                Fase = 27
                ' The last file in the list is kept unconditionally and becomes the first entry of
                ' XLHsWit. Its period is marked so that earlier files of the same period are
                ' dropped.
                XLHsWit(JJ) = XLHsReal(XLHlaatste)
                ' This pass extends the code mapping: 90 and 91 give period 0, 92 gives period 1,
                ' and any other code gives -1. For example, "92" marks period 1, and "95" yields
                ' -1, so that file is always kept.
                If Val(Mid(XLHsReal(XLHlaatste), 21, 2)) < 13 Then
                    Zy = ConvertToInt32(Mid(XLHsReal(XLHlaatste), 21, 2))
                ElseIf Val(Mid(XLHsReal(XLHlaatste), 21, 2)) < 60 Then
                    Zy = ConvertToInt32(Mid(XLHsReal(XLHlaatste), 21, 2)) - 40
                ElseIf Val(Mid(XLHsReal(XLHlaatste), 21, 2)) = 90 Then
                    Zy = 0
                ElseIf Val(Mid(XLHsReal(XLHlaatste), 21, 2)) = 91 Then
                    Zy = 0
                ElseIf Val(Mid(XLHsReal(XLHlaatste), 21, 2)) = 92 Then
                    Zy = 1
                Else
                    Zy = -1
                End If

                If Zy <> -1 Then
                    HetTijdvak(Zy) = True
                End If

                If XLHlaatste > 1 Then
                    Fase = 29

                    ' Walks the remaining files from the end back to the start, keeping a file
                    ' only if its period is not yet marked. For the list 01, 02, 42, the walk
                    ' keeps 42 as period 2, drops 02 because period 2 is taken, and keeps 01.
                    ' XLHsWit then holds 42 and 01.
                    For XX = XLHlaatste - 1 To 1 Step -1
                        Xnr = XX
                        If Val(Mid(XLHsReal(Xnr), 21, 2)) < 13 Then
                            Zy = ConvertToInt32(Mid(XLHsReal(Xnr), 21, 2))
                        ElseIf Val(Mid(XLHsReal(Xnr), 21, 2)) < 60 Then
                            Zy = ConvertToInt32(Mid(XLHsReal(Xnr), 21, 2)) - 40
                        ElseIf Val(Mid(XLHsReal(Xnr), 21, 2)) = 90 Then
                            Zy = 0
                        ElseIf Val(Mid(XLHsReal(Xnr), 21, 2)) = 91 Then
                            Zy = 0
                        ElseIf Val(Mid(XLHsReal(Xnr), 21, 2)) = 92 Then
                            Zy = 1

                        Else
                            Zy = -1
                        End If

                        ' Files with an unknown code (-1) are never deduplicated. Every one of
                        ' them is kept.
                        If Zy = -1 Then

                            Fase = 2912

                            JJ = JJ + 1
                            XLHsWit(JJ) = XLHsReal(Xnr)
                        ElseIf (HetTijdvak(Zy) = False) Then
                            Fase = 291
                            JJ = JJ + 1
                            XLHsWit(JJ) = XLHsReal(Xnr)
                            HetTijdvak(Zy) = True

                        End If
                    Next
                End If

                ' LRWit is the number of files kept. It is 0 when XLHlaatste is 0, and in that
                ' case the main loop does not run.
                LRWit = JJ

            Else
                LRWit = 0
            End If
            Fase = 293

            XX = 0
            JJ = 0
            ' Stel in een tweede serie XLHs
            For XX = LRWit To 1 Step -1
                JJ = JJ + 1
                XLHs(JJ) = XLHsWit(XX)
            Next XX


            Fase = 295


            ' Hoofdprogramma
            Fase = 4


            ' Main loop over the trimmed list. Each file is loaded, checked, placed in a period,
            ' and its income relations and corrections are counted. Because Histtellen assigns
            ' rather than adds, a later file overwrites an earlier one for the same employee and
            ' period.
            For XX = 1 To LRWit
                ' Xnr is indexnr in XLHs
                Xnr = XX

                FN = FreeFile()

                ErBnaam = Pad & WgNr & "\" & XLHs(Xnr)

                ' One progress step per file read, capped at the maximum.
                If PB1.Value < PB1.Maximum Then
                    PB1.Value = PB1.Value + 1
                End If

                ' ===========================================================================
                LeesXML(ErBnaam, False)
                ' ===========================================================================
                Fase = 5

                Jaarloonopgaaf = False
                ' The Jaarloonopgaaf marker is looked for only in the first two lines of Ber, and
                ' Loonaangifte only in the first three. A file without the Loonaangifte marker is
                ' treated as "Ramp".
                Zy = ZoekInX("Jaarloonopgaaf", 1, 2)
                If Zy > 0 Then
                    Jaarloonopgaaf = True
                End If

                Ramp = False
                Zy = ZoekInX("Loonaangifte", 1, 3)
                If Zy = 0 Then
                    Ramp = True
                    ErBnaam = "Ramp"
                End If

                Fase = 6
                ' Without an LhNr the file is logged and skipped, and the remaining files are
                ' still read.
                Zy = ZoekInX("<LhNr>", 1, BerLaatste)
                If Zy = 0 Then
                    If LaSerie = False Then LTe = "GEEN LHNR GEVONDEN. BESTAND WORDT OVERGESLAGEN." : LL.Items.Add(LTe)
                    GoTo VolgendeOpgaaf

                End If
                ' The LhNr value must equal WG(12) with its dots removed by PuntenWeg. Files of
                ' another employer number are logged and skipped, and the loop goes on with the
                ' next file.
                Oude = Mid(Ber(Zy), P1, P2 - P1)
                If Oude <> PuntenWeg(WG(12)) Then
                    If LaSerie = False Then LTe = "ONJUIST LBNR. " & Ber(Zy) & " WORDT OVERGESLAGEN." : LL.Items.Add(LTe)
                    GoTo VolgendeOpgaaf
                End If

                ' The checks run in a fixed order: LhNr presence, LhNr value, Jaarloonopgaaf, then
                ' Ramp. A file failing several checks is therefore reported only for the first one
                ' it fails.
                If Jaarloonopgaaf = True Then
                    If LaSerie = False Then LTe = "Jaarloonopgaaf WORDT OVERGESLAGEN." : LL.Items.Add(LTe)
                    GoTo VolgendeOpgaaf
                End If
                If Ramp = True Then
                    If LaSerie = False Then LTe = "Ramp: Geen loonaangifte in xml bestand." : LL.Items.Add(LTe)
                    GoTo VolgendeOpgaaf
                End If

                ' Vaststellen tijdvak
                TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
                ' The closing tag is searched from TA1 on. TA2 then bounds the declaration
                ' section, and the later searches for dates, the collective section and income
                ' relations stay inside it.
                TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)

                ' Without a TijdvakAangifte section, the period and employee steps are skipped,
                ' but the TijdvakCorrectie elements of the file are still processed under
                ' Correcties.
                If TA1 = 0 Or TA2 = 0 Then
                    If LaSerie = False And CumulatiefLA = False Then LTe = "GEEN ELEMENT TIJDVAKAANGIFTE GEVONDEN." : LL.Items.Add(LTe)
                    GoTo Correcties
                End If


                Fase = 8
                Z1 = ZoekInX("<DatAanvTv>", TA1, TA2)
                If Z1 = 0 Then Exit For
                Z2 = ZoekInX("<DatEindTv>", TA1, TA2)
                If Z2 = 0 Then Exit For

                PerX = 99


                Fase = 9
                ' Places the declaration in the first LaTV row that contains it, with both
                ' DateDiff results counted in days. When the declared start and end equal the
                ' row's start and end, both differences are 0 and the row matches. For example, a
                ' match on row 2 gives PerX = 2, logged as "Periode 3".
                For Gg2 = 0 To 12

                    Fase = 901
                    If IsDatum(LaTV(Gg2, 0)) = True And IsDatum(LaTV(Gg2, 1)) = True Then
                        z6 = ConvertToInt32(DateDiff("d", CDatum(LaTV(Gg2, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")))

                        Fase = 902
                        If DateDiff("d", CDatum(LaTV(Gg2, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")) >= 0 Then

                            Fase = 903
                            z6 = ConvertToInt32(DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(Gg2, 1), "00/00/0000")))

                            Fase = 904
                            If DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(Gg2, 1), "00/00/0000")) >= 0 Then

                                Fase = 905
                                PerX = Gg2


                                Exit For
                            End If
                        End If

                    End If
                Next

                Fase = 97
                ' No LaTV row contains the declared range. FataalFout is set and Exit For ends the
                ' whole file loop, so no later file is read. Frm3Log2_Shown then keeps cmdOK
                ' disabled.
                If PerX = 99 Then
                    LTe = "FATAAL: PERIODE KLOPT NIET:  Van " & Mid(Ber(Z1), P1, P2 - P1) & " tot " & Mid(Ber(Z2), P1, P2 - P1)
                    If LaSerie = False Then LL.Items.Add(LTe)
                    FataalFout = True
                    Exit For
                End If

                Fase = 99
                LTe = "Periode " & DoubleToString(PerX + 1) & " Van " & LaTV(PerX, 0) & " tot " & LaTV(PerX, 1)
                If LaSerie = False Then LL.Items.Add(LTe)
                ' BehandeldTV keeps the period of the file itself. PerX may later be changed to a
                ' corrected period, so Histtellen uses BehandeldTV to record which file a fault
                ' came from.
                BehandeldTV = PerX

                Fase = 10
                ' Periods at or beyond AangifteTijdvak are not counted. Their files are still
                ' checked above and their corrections are looked at under Correcties.
                If PerX < AangifteTijdvak Then

                    ' The search starts at the DatEindTv line of the declaration and stays inside
                    ' TijdvakAangifte. Z2 is reused as the end of the collective section, and the
                    ' income-relation loop later starts from there.
                    Z1 = ZoekInX("<CollectieveAangifte>", Z2, TA2)
                    If Z1 > 0 Then
                        ' Hier gaat het mis als de open tag niet wordt afgesloten.
                        Z2 = ZoekInX("</CollectieveAangifte>", Z1, TA2)
                        If Z2 > 0 Then


                            CollWgfTotaal(PerX) = 0
                            Fase = 11
                            ' Reads at most three PrWgf values in the collective section and adds
                            ' them into CollWgfTotaal(PerX). Each search starts one line after the
                            ' previous hit, so no value is counted twice.
                            Z3 = ZoekInX("<PrWgf>", Z1, Z2)

                            If Z3 > 0 Then
                                CollWgfTotaal(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                Z3 = ZoekInX("<PrWgf>", Z3 + 1, Z2)
                                If Z3 > 0 Then
                                    CollWgfTotaal(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))

                                    Z3 = ZoekInX("<PrWgf>", Z3 + 1, Z2)
                                    If Z3 > 0 Then
                                        CollWgfTotaal(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))

                                    End If
                                End If
                            End If
                            Fase = 12

                            Z3 = ZoekInX("<PkAgh>", Z1, Z2)
                            ' The three premium discounts are stored for the period at employee
                            ' index 0. They are overwritten, not added, so the last file read for
                            ' a period supplies the value.
                            If Z3 <> 0 Then PkAgh(0, 0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))

                            Z3 = ZoekInX("<PkNwArbvOudWn>", Z1, Z2)
                            If Z3 <> 0 Then Pk50(0, 0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))

                            Z3 = ZoekInX("<PrkJongrWen>", Z1, Z2)
                            If Z3 <> 0 Then Pkjong(0, 0, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))

                            ' Only in cumulatief mode are the payable and general totals of each
                            ' file added up per period. TotTeBet is also booked in BetaaldPP under
                            ' its own period on both axes.
                            If CumulatiefLA = True Then
                                Z3 = ZoekInX("<TotTeBet>", Z1, Z2)
                                If Z3 <> 0 Then
                                    ATotTeBet(PerX) = ATotTeBet(PerX) + Val(Mid(Ber(Z3), P1, P2 - P1))
                                    BetaaldPP(PerX, PerX) = BetaaldPP(PerX, PerX) + Val(Mid(Ber(Z3), P1, P2 - P1))
                                End If

                                Z3 = ZoekInX("<TotGen>", Z1, Z2)
                                If Z3 <> 0 Then
                                    ATotGen(PerX) = ATotGen(PerX) + Val(Mid(Ber(Z3), P1, P2 - P1))
                                End If

                                ' Alle saldo correcties optellen
                                Co2 = Z1
                                ' Adds every SaldoCorrectiesVoorgaandTijdvak in the collective
                                ' section to Acorr(PerX). The loop ends as soon as an opening or
                                ' closing tag is not found.
                                Do
                                    Co1 = ZoekInX("<SaldoCorrectiesVoorgaandTijdvak>", Co2, Z2)
                                    Co2 = ZoekInX("</SaldoCorrectiesVoorgaandTijdvak>", Co1, Z2)
                                    If Co1 <> 0 And Co2 <> 0 Then
                                        Z3 = ZoekInX("<Saldo>", Co1, Co2)
                                        If Z3 <> 0 Then
                                            Acorr(PerX) = Acorr(PerX) + Val(Mid(Ber(Z3), P1, P2 - P1))
                                            ' Bedrag boeken op het gecorrigeerde tijdvak
                                            Dim MyP1, MyP2, MyPD1, MyPD2, MyPJaar As Integer
                                            ' P1 and P2 are saved right after the Saldo search.
                                            ' The Saldo amount is booked at the end of this block
                                            ' with these saved bounds, after the two date searches
                                            ' have run in between.
                                            MyP1 = P1 : MyP2 = P2
                                            Fase = 228
                                            MyPD1 = ZoekInX("<DatAanvTv>", Co1, Co2)
                                            MyPD2 = ZoekInX("<DatEindTv>", Co1, Co2)
                                            MyPJaar = 99

                                            Fase = 229
                                            ' Finds the LaTV row that contains the corrected range
                                            ' of this saldo. The amount is then also booked in
                                            ' BetaaldPP against the paying period PerX and the
                                            ' corrected period MyPJaar.
                                            For Gg2 = 0 To 12

                                                Fase = 901
                                                If IsDate(LaTV(Gg2, 0)) = True And IsDate(LaTV(Gg2, 1)) = True Then

                                                    Fase = 902
                                                    If DateDiff("d", LaTV(Gg2, 0), Mid(Ber(MyPD1), P1, P2 - P1)) >= 0 Then

                                                        Fase = 903
                                                        Fase = 904
                                                        If DateDiff("d", Mid(Ber(MyPD2), P1, P2 - P1), LaTV(Gg2, 1)) >= 0 Then

                                                            Fase = 905
                                                            MyPJaar = Gg2

                                                            Exit For
                                                        End If
                                                    End If

                                                End If
                                            Next

                                            BetaaldPP(PerX, MyPJaar) = BetaaldPP(PerX, MyPJaar) + Val(Mid(Ber(Z3), MyP1, MyP2 - MyP1))


                                        End If

                                    End If
                                Loop While Co1 <> 0 And Co2 <> 0
                            End If
                        End If
                    End If
                    ' Walks every InkomstenverhoudingInitieel between Z2 and TA2. Each iteration
                    ' sets Z1 and Z2 to the bounds of one relation, and those bounds are the range
                    ' Histtellen searches. The walk ends when no further opening tag is found.
                    Fase = 20
                    ' InkomstenverhoudingInitieel
                    Do
                        Z1 = ZoekInX("<InkomstenverhoudingInitieel>", Z2, TA2)
                        If Z1 > 0 Then
                            Z2 = ZoekInX("</InkomstenverhoudingInitieel>", Z1, TA2)
                            If Z2 > 0 Then
                                Z3 = ZoekInX("<LbTab>", Z1, Z2)
                                If Z3 > 0 Then
                                    Fase = 2001
                                    ' For relations whose LbTab value is "940", the employee is
                                    ' taken from the last four characters of PersNr rather than
                                    ' from a SofiNr lookup. For example, a PersNr ending in "0029"
                                    ' counts as employee 29.
                                    If Mid(Ber(Z3), P1, P2 - P1) = "940" Then
                                        Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                        If Z3 > 0 Then
                                            Oude = Mid(Ber(Z3), P1, P2 - P1)
                                            Oude = Strings.Right(Oude, 4)
                                            EmpX = ConvertToInt32(Oude)
                                            EmpsDone(EmpX) = True
                                            Histtellen()

                                            Fase = 321
                                            Dim X2 As Integer
                                            X2 = 0


                                            For XN = 1 To EmpLaatste
                                                If Val(EmpDex(XN)) = EmpX Then X2 = 1
                                            Next XN
                                        Else
                                            ' Without a PersNr the relation is counted under
                                            ' employee 9998 and logged, so its amounts still go
                                            ' into the period totals.
                                            EmpX = 9998
                                            Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"

                                            If LaSerie = False Then LL.Items.Add(Oude)
                                            Histtellen()
                                            Fase = 323
                                        End If
                                    Else

                                        Fase = 2011
                                        Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                                        ZoekSofi = Ber(Z3)

                                        If Z3 > 0 Then
                                            EmpX = 0 : EmpY = 0 : EmpZ = 0
                                            ' First lookup: a SofiDex entry matches when its first
                                            ' nine characters equal the SofiNr and the last four
                                            ' characters of PersNr equal the entry's own index.
                                            ' This settles equal SofiNrs by personnel number.
                                            For Gg2 = 1 To 9999
                                                If Strings.Left(SofiDex(Gg2) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then

                                                    ' Bij twee of meer gelijke Sofinrs beslist het PersNr
                                                    z6 = ZoekInX("<PersNr>", Z1, Z3)
                                                    Oude = Mid(Ber(z6), P1, P2 - P1)
                                                    If Val(Strings.Right(Oude, 4)) = Val(Gg2) Then
                                                        EmpX = Gg2
                                                        LL.Items.Add("Gevonden Sofi en PersNr: " & SofiDex(Gg2))
                                                        Exit For
                                                    End If
                                                End If
                                            Next


                                            ' Second lookup, used only if the first found nothing.
                                            ' It collects up to three SofiDex indices with the
                                            ' same first nine characters, into EmpX, EmpY and
                                            ' EmpZ, and stops at the third.
                                            If EmpX = 0 Then
                                                For Gg2 = 1 To 9999
                                                    If Strings.Left(SofiDex(Gg2) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then
                                                        If EmpX = 0 Then
                                                            EmpX = Gg2
                                                        ElseIf EmpY = 0 Then
                                                            EmpY = Gg2
                                                        Else
                                                            EmpZ = Gg2
                                                            Exit For
                                                        End If


                                                    End If
                                                Next Gg2
                                            End If
                                            ' No SofiDex match. A PersNr with "EM" at positions 4
                                            ' and 5 gives the employee from its last four
                                            ' characters, and any other PersNr falls back to 9998.
                                            ' If PersNr is missing too, Histtellen is not called
                                            ' for this relation.
                                            If EmpX = 0 Then
                                                Oude = "Sofinr " & Mid(Ber(Z3), P1, P2 - P1)
                                                Oude = Oude & " niet gevonden bij huidige werknemers."
                                                If LaSerie = False Then LL.Items.Add(Oude)
                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                If Z3 > 0 Then

                                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                    If Mid(Oude, 4, 2) = "EM" Then

                                                        EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                        Oude = "Gevonden PersNr 4 = " & Oude
                                                        If LaSerie = False Then LL.Items.Add(Oude)
                                                        Histtellen()
                                                        Fase = 325
                                                    Else

                                                        EmpX = 9998
                                                        Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                        If LaSerie = False Then LL.Items.Add(Oude)
                                                        Histtellen()
                                                        Fase = 363
                                                    End If


                                                End If

                                            Else

                                                Fase = 2015
                                                ' When several entries share the SofiNr, EmpZ and
                                                ' then EmpY replace EmpX if their last four
                                                ' characters equal those of PersNr. EmpY is checked
                                                ' last, so it wins when both match.
                                                If EmpZ > 0 Then
                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                    If Z3 > 0 Then
                                                        If Strings.Right(SofiDex(EmpZ), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                            EmpX = EmpZ
                                                        End If
                                                    End If
                                                End If
                                                If EmpY > 0 Then
                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                    If Z3 > 0 Then
                                                        If Strings.Right(SofiDex(EmpY), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                            EmpX = EmpY
                                                        End If
                                                    End If
                                                End If
                                                ' Sofi EN PersNr toets
                                                Fase = 2016
                                                ' A PersNr of the "EM" form has the final say. When
                                                ' its last four digits differ from EmpX, the
                                                ' mismatch is logged and EmpX is set to those
                                                ' digits.
                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                If Z3 > 0 Then
                                                    If Mid(Mid(Ber(Z3), P1, P2 - P1), 4, 2) = "EM" Then
                                                        Oude = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4)
                                                        If Val(Oude) <> Val(EmpX) Then
                                                            LTe = "Sofinr " & SofiDex(EmpX) & " hoort bij " & IntegerToString(EmpX) & " en opgaaf hoort bij " & Oude
                                                            If LaSerie = False Then LL.Items.Add(LTe)
                                                            EmpX = ConvertToInt32(Oude)

                                                        End If
                                                    End If
                                                End If

                                                Fase = 2022
                                                ' EmpsDone marks the employee as present. The year
                                                ' total Elnlbph and the duplicate merge read this
                                                ' flag later.
                                                EmpsDone(EmpX) = True
                                                LTe = ZoekSofi & " = " & SofiDex(EmpX) & " = " & Strings.Right(DoubleToString(10000 + EmpX), 4)


                                                Fase = 22
                                                Histtellen()
                                                Fase = 371
                                            End If
                                        Else
                                            ' Start anoniem
                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                            If Z3 > 0 Then
                                                Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                If Mid(Oude, 4, 2) = "EM" Then
                                                    EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                    Oude = "Gevonden PersNr 5= " & Oude
                                                    If LaSerie = False Then LL.Items.Add(Oude)
                                                    EmpsDone(EmpX) = True
                                                    Histtellen()
                                                    Fase = 376
                                                Else

                                                    EmpX = 9998
                                                    Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                    If LaSerie = False Then LL.Items.Add(Oude)
                                                    Histtellen()
                                                    Fase = 381
                                                    Fase = 382
                                                End If

                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Loop While Z1 <> 0
                End If


                ' Scrolls the log list to its newest line after each file.
                LL.SelectedIndex = LL.Items.Count - 1
' Correction handling is reached both after the period steps and directly when TijdvakAangifte was
' missing.
Correcties:
                ' Tijdvakcorrecties verwerken
                If PerX < AangifteTijdvak Then
                    Fase = 30
                    CorrX = 0
                    Fase = 32
                    ' Counts the TijdvakCorrectie elements from TA2 onward. After the last miss,
                    ' TA2 equals 0 + 1, so the walk below starts its search at the first line of
                    ' Ber.
                    Do
                        Z1 = ZoekInX("<TijdvakCorrectie>", TA2, BerLaatste)
                        If Z1 > 0 Then
                            CorrX = CorrX + 1
                        End If
                        TA2 = Z1 + 1
                    Loop While Z1 > 0

                    Fase = 34
                    Co2 = TA2
                    ' Handles each counted correction in turn. Co1 and Co2 bound the element, and
                    ' the next search starts at the previous closing line.
                    For CtNr = 1 To CorrX
                        Ct = CtNr
                        Co1 = ZoekInX("<TijdvakCorrectie>", Co2, BerLaatste)
                        Co2 = ZoekInX("</TijdvakCorrectie>", Co1, BerLaatste)
                        If Co1 = 0 Or Co2 = 0 Then
                            Fase = 36
                            LTe = "Geen element TijdvakCorrectie gevonden."
                            If LaSerie = False Then LL.Items.Add(LTe)
                        Else
                            Fase = 38
                            If LaSerie = False AndAlso CumulatiefLA = False Then
                                LTe = "Begin Tijdvakcorrectie op " & IntegerToString(Co1)
                                LL.Items.Add(LTe)
                                LTe = "Eind Tijdvakcorrectie op " & IntegerToString(Co2)
                                LL.Items.Add(LTe)
                            End If

                            Fase = 40
                            ' A missing DatAanvTv or DatEindTv in a correction ends the whole file
                            ' loop, and the following files are not read.
                            Z1 = ZoekInX("<DatAanvTv>", Co1, Co2)
                            If Z1 = 0 Then Exit For
                            Z2 = ZoekInX("<DatEindTv>", Co1, Co2)
                            If Z2 = 0 Then Exit For

                            PerX = 99
                            Fase = 42
                            ' Same containment test as for the declaration, applied to the
                            ' corrected range. A correction with no matching LaTV row is fatal in
                            ' the same way.
                            For Gg2 = 0 To 12
                                If IsDatum(LaTV(Gg2, 0)) = True And IsDatum(LaTV(Gg2, 1)) = True Then
                                    z6 = ConvertToInt32(DateDiff("d", CDatum(LaTV(Gg2, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")))

                                    If DateDiff("d", CDatum(LaTV(Gg2, 0), "00/00/0000"), CDatum(Mid(Ber(Z1), P1, P2 - P1), "00/00/0000")) >= 0 Then
                                        z6 = ConvertToInt32(DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(Gg2, 1), "00/00/0000")))

                                        If DateDiff("d", CDatum(Mid(Ber(Z2), P1, P2 - P1), "00/00/0000"), CDatum(LaTV(Gg2, 1), "00/00/0000")) >= 0 Then
                                            PerX = Gg2
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            Fase = 44
                            If PerX = 99 Then
                                LTe = "FATAAL: PERIODE KLOPT NIET:  Van " & Mid(Ber(Z1), P1, P2 - P1) & " tot " & Mid(Ber(Z2), P1, P2 - P1)
                                If LaSerie = False Then LL.Items.Add(LTe)
                                FataalFout = True
                                Exit For
                            End If

                            Fase = 46
                            LTe = "Periode " & DoubleToString(PerX + 1) & " Van " & LaTV(PerX, 0) & " tot " & LaTV(PerX, 1)
                            If LaSerie = False And CumulatiefLA = False Then LL.Items.Add(LTe)

                            Fase = 48
                            ' The tag is matched without its closing bracket, so both
                            ' InkomstenverhoudingInitieel and other Inkomstenverhouding elements
                            ' inside the correction are found. The walk starts at the DatEindTv
                            ' line and stays inside the correction.
                            Do
                                Fase = 481
                                Z1 = ZoekInX("<Inkomstenverhouding", Z2, Co2)
                                If Z1 > 0 Then
                                    Fase = 482
                                    Z2 = ZoekInX("</Inkomstenverhouding", Z1, Co2)
                                    ' A relation whose closing line contains "intrekking", in any
                                    ' letter case, is passed over without counting.
                                    If InStr(Ber(Z2), "intrekking", CompareMethod.Text) > 0 Then
                                        Fase = 1234
                                    Else
                                        Fase = 483
                                        If Z2 > 0 Then
                                            Z3 = ZoekInX("<LbTab>", Z1, Z2)
                                            Fase = 484
                                            ErBnaam = Z3.ToString()
                                            If Z3 > 0 Then
                                                ' In corrections the "940" path takes four
                                                ' characters from position 6 of PersNr and looks
                                                ' them up in EmpDex. When no EmpDex entry matches,
                                                ' nothing is counted for that relation.
                                                If Mid(Ber(Z3), P1, P2 - P1) = "940" Then
                                                    Fase = 485
                                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                    If Z3 > 0 Then
                                                        Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                        Oude = Mid(Oude, 6, 4)
                                                        For XN = 1 To EmpLaatste
                                                            If Val(EmpDex(XN)) = Val(Oude) Then
                                                                EmpX = ConvertToInt32(EmpDex(XN))
                                                                EmpsDone(EmpX) = True
                                                                If LaSerie = False Then
                                                                    LTe = "Anoniem " & EmpDex(XN)
                                                                    LL.Items.Add(LTe)
                                                                End If
                                                                Fase = 22
                                                                ' HistTelCorr is True only for the length of each
                                                                ' Histtellen call made from a correction. It is set
                                                                ' back to False right after the call returns.
                                                                HistTelCorr = True
                                                                Histtellen()
                                                                Fase = 319
                                                                HistTelCorr = False
                                                                Exit For
                                                            End If
                                                        Next XN
                                                    Else
                                                        EmpX = 9998
                                                        Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                        If LaSerie = False Then LL.Items.Add(Oude)
                                                        HistTelCorr = True
                                                        Histtellen()
                                                        Fase = 318
                                                        HistTelCorr = False
                                                    End If
                                                Else
                                                    Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                                                    ZoekSofi = Ber(Z3)
                                                    Fase = 50
                                                    If Z3 > 0 Then
                                                        LTe = IntegerToString(Z3) & " <SofiNr> In correctiedeel "
                                                        If LaSerie = False And CumulatiefLA = False Then
                                                            LL.Items.Add(LTe)
                                                            LL.Items.Add(Mid(Ber(Z3), P1, P2 - P1))
                                                        End If
                                                        EmpX = 0 : EmpY = 0 : EmpZ = 0
                                                        ' Collects up to three SofiDex indices whose first
                                                        ' nine characters equal the SofiNr. In corrections
                                                        ' there is no first lookup by PersNr index.
                                                        For Gg2 = 1 To 9999
                                                            If Strings.Left(SofiDex(Gg2) & "          ", 9) = Mid(Ber(Z3), P1, P2 - P1) Then
                                                                If EmpX = 0 Then
                                                                    EmpX = Gg2
                                                                ElseIf EmpY = 0 Then
                                                                    EmpY = Gg2
                                                                Else
                                                                    EmpZ = Gg2
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next Gg2

                                                        If EmpX = 0 Then
                                                            Oude = "UIt Correctiedeel: Sofinr " & Mid(Ber(Z3), P1, P2 - P1)
                                                            Oude = Oude & " niet gevonden bij huidige werknemers."
                                                            If LaSerie = False Then LL.Items.Add(Oude)
                                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                            If Z3 > 0 Then
                                                                Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                                If Mid(Oude, 4, 2) = "EM" Then
                                                                    EmpX = ConvertToInt32(Strings.Right(Oude, 4))
                                                                    Oude = "Gevonden PersNr 1 = " & Oude
                                                                    If LaSerie = False Then LL.Items.Add(Oude)
                                                                    HistTelCorr = True
                                                                    Histtellen()
                                                                    Fase = 333
                                                                    HistTelCorr = False
                                                                Else
                                                                    EmpX = 9998
                                                                    If LaSerie = False Then
                                                                        Oude = "GEEN SELNODOR WERKNEMER " & Oude & " GEZET OP 9998"
                                                                        LL.Items.Add(Oude)
                                                                    End If
                                                                    HistTelCorr = True
                                                                    Histtellen()
                                                                    Fase = 334
                                                                    HistTelCorr = False
                                                                End If
                                                            End If
                                                        Else
                                                            ' The same tie-break as in the initial section:
                                                            ' EmpZ, then EmpY replace EmpX on matching last four
                                                            ' characters, and an "EM" PersNr overrides the
                                                            ' result.
                                                            If EmpZ > 0 Then
                                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                If Z3 > 0 Then
                                                                    If Strings.Right(SofiDex(EmpZ), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                        EmpX = EmpZ
                                                                    End If
                                                                End If
                                                            End If
                                                            If EmpY > 0 Then
                                                                Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                                If Z3 > 0 Then
                                                                    If Strings.Right(SofiDex(EmpY), 4) = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4) Then
                                                                        EmpX = EmpY
                                                                    End If
                                                                End If
                                                            End If
                                                            Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                            If Z3 > 0 Then
                                                                If Mid(Mid(Ber(Z3), P1, P2 - P1), 4, 2) = "EM" Then
                                                                    Oude = Strings.Right(Mid(Ber(Z3), P1, P2 - P1), 4)
                                                                    If Val(Oude) <> EmpX Then
                                                                        If LaSerie = False AndAlso CumulatiefLA = False Then
                                                                            LTe = "Sofinr " & SofiDex(EmpX) & " hoort bij " & IntegerToString(EmpX) & " en opgaaf hoort bij " & Oude
                                                                            LL.Items.Add(LTe)
                                                                        End If
                                                                        EmpX = ConvertToInt32(Oude)
                                                                    End If
                                                                End If
                                                            End If

                                                            Fase = 52
                                                            If LaSerie = False And CumulatiefLA = False Then
                                                                LTe = ZoekSofi & " = " & SofiDex(EmpX) & Strings.Right(DoubleToString(10000 + EmpX), 4)
                                                                LL.Items.Add(LTe)
                                                            End If
                                                            Fase = 54
                                                            HistTelCorr = True
                                                            ' Histtellen writes into PerX, which here is the
                                                            ' corrected period. A correction therefore replaces
                                                            ' that employee's values for the period it corrects.
                                                            Histtellen()
                                                            Fase = 3231
                                                            EmpsDone(EmpX) = True
                                                            HistTelCorr = False
                                                        End If
                                                    Else
                                                        Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                                        If Z3 > 0 Then
                                                            Oude = Mid(Ber(Z3), P1, P2 - P1)
                                                            Oude = Mid(Oude, 6, 4)
                                                            For XN = 1 To EmpLaatste
                                                                If Val(EmpDex(XN)) = Val(Oude) Then
                                                                    EmpX = ConvertToInt32(EmpDex(XN))
                                                                    EmpsDone(EmpX) = True
                                                                    If LaSerie = False Then
                                                                        LTe = "Anoniem " & EmpDex(XN)
                                                                        LL.Items.Add(LTe)
                                                                    End If
                                                                    Fase = 22
                                                                    HistTelCorr = True
                                                                    Histtellen()
                                                                    Fase = 324
                                                                    HistTelCorr = False
                                                                    Exit For
                                                                End If
                                                            Next XN
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                LL.SelectedIndex = LL.Items.Count - 1
                            Loop While Z1 <> 0

                            Fase = 60
                            ' Re-reads the PrWgf sum of the collective section inside the
                            ' correction for the corrected period. The closing tag search starts
                            ' at Co1, and the sum is reset before adding.
                            Z1 = ZoekInX("<CollectieveAangifte>", Co1, Co2)
                            If Z1 > 0 Then
                                Z2 = ZoekInX("</CollectieveAangifte>", Co1, Co2)
                                If Z2 > 0 Then
                                    CollWgfTotaal(PerX) = 0
                                    Fase = 11
                                    Z3 = ZoekInX("<PrWgf>", Z1, Z2)
                                    If Z3 > 0 Then
                                        CollWgfTotaal(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                        Z3 = ZoekInX("<PrWgf>", Z3 + 1, Z2)
                                        If Z3 > 0 Then
                                            CollWgfTotaal(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                            Z3 = ZoekInX("<PrWgf>", Z3 + 1, Z2)
                                            If Z3 > 0 Then
                                                CollWgfTotaal(PerX) += Val(Mid(Ber(Z3), P1, P2 - P1))
                                            End If
                                        End If
                                    End If
                                    Fase = 62
                                Else
                                    ' The opening collective tag was found but its closing tag was
                                    ' not. The collective sum for this correction is skipped, and
                                    ' the user is told.
                                    LTe = "NIET AANWEZIG SECTIE /COLLECTIEVE AANGIFTE. BEL DE HELPDESK."
                                    If LaSerie = False Then LL.Items.Add(LTe)
                                End If
                            End If
                        End If
                    Next CtNr
                End If
' Target of the skip jumps, so a rejected file goes straight to the next one.
VolgendeOpgaaf:
            Next

            LL.SelectedIndex = LL.Items.Count - 1
            ' Herstel bestandsnamen

            For XX = 1 To XLHlaatste
                XLHs(XX) = XLHsReal(XX)
            Next XX
            Fase = 709

            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
            End If

            Fase = 72
            ' Adds every employee's per-period values, index 1 to 9999, into index 0 of the same
            ' period. This gives the period totals of the five wage and hour arrays.
            For GG = 1 To 9999
                For Gg2 = 0 To 12
                    LnLbPh(0, 0, Gg2) = LnLbPh(0, 0, Gg2) + LnLbPh(0, GG, Gg2)
                    LnSV(0, 0, Gg2) = LnSV(0, 0, Gg2) + LnSV(0, GG, Gg2)
                    LnInGld(0, 0, Gg2) = LnInGld(0, 0, Gg2) + LnInGld(0, GG, Gg2)
                    AantVerlUGew(0, 0, Gg2) = AantVerlUGew(0, 0, Gg2) + AantVerlUGew(0, GG, Gg2)
                    AantVerlUAow(0, 0, Gg2) = AantVerlUAow(0, 0, Gg2) + AantVerlUAow(0, GG, Gg2)

                Next Gg2
            Next GG


            Fase = 76
            ' Int rounds toward negative infinity. A total of 12.7 becomes 12, and -2.5 becomes
            ' -3.
            For GG = 0 To 12
                LnLbPh(0, 0, GG) = Int(LnLbPh(0, 0, GG))
                LnSV(0, 0, GG) = Int(LnSV(0, 0, GG))
                LnInGld(0, 0, GG) = Int(LnInGld(0, 0, GG))
                AantVerlUGew(0, 0, GG) = Int(AantVerlUGew(0, 0, GG))
                AantVerlUAow(0, 0, GG) = Int(AantVerlUAow(0, 0, GG))
            Next

            If CumulatiefLA = True Then

                Fase = 71
                LTe = "Historie doortellen naar totalen alle tijdvakken"


                If PB1.Value < PB1.Maximum Then
                    PB1.Value = PB1.Value + 1
                End If

                Fase = 72
                ' Cumulatief mode: each employee's values for periods 0 to 12 are added into the
                ' year slot, index 1 with period 0 for the amounts and column 14 for the LKV
                ' hours. Values already in those slots are kept and added to.
                For GG = 1 To 9999
                    For Gg2 = 0 To 12
                        LnLbPh(1, GG, 0) = LnLbPh(1, GG, 0) + LnLbPh(0, GG, Gg2)
                        LnSV(1, GG, 0) = LnSV(1, GG, 0) + LnSV(0, GG, Gg2)
                        LnInGld(1, GG, 0) = LnInGld(1, GG, 0) + LnInGld(0, GG, Gg2)
                        AantVerlUGew(1, GG, 0) = AantVerlUGew(1, GG, 0) + AantVerlUGew(0, GG, Gg2)
                        AantVerlUAow(1, GG, 0) = AantVerlUAow(1, GG, 0) + AantVerlUAow(0, GG, Gg2)

                        PkAgh(1, GG, 0) = PkAgh(1, GG, 0) + PkAgh(0, GG, Gg2)
                        Pk50(1, GG, 0) = Pk50(1, GG, 0) + Pk50(0, GG, Gg2)
                        Pkjong(1, GG, 0) = Pkjong(1, GG, 0) + Pkjong(0, GG, Gg2)

                        UrenLkvOud(GG, 14) += UrenLkvOud(GG, Gg2)
                        UrenLkvAgh(GG, 14) += UrenLkvAgh(GG, Gg2)
                        UrenLkvDgr(GG, 14) += UrenLkvDgr(GG, Gg2)
                        UrenLkvHer(GG, 14) += UrenLkvHer(GG, Gg2)

                    Next Gg2
                Next GG


                For Gg2 = 0 To 12

                Next Gg2

                ' The year sums are cleared first. Only Elnlbph is refilled here, from the year
                ' wage of every employee marked in EmpsDone.
                Einglbph = 0
                Eprwaoaof = 0
                Eprwgawhk = 0
                Eprawf = 0
                Eprwgf = 0
                Ewghzvw = 0
                Ezvwbeiden = 0
                Elnlbph = 0

                For GG = 1 To 9999
                    If EmpsDone(GG) = True Then
                        Elnlbph += LnLbPh(1, GG, 0)
                    End If
                Next

            End If

            ' Non-cumulative mode: for each counted period flagged in TeKorrigerenTV, the three
            ' premium discounts of the period are taken off TotTeBet, each truncated with Int.
            If CumulatiefLA = False Then
                LL.SelectedIndex = LL.Items.Count - 1

                Fase = 90

                For XX = 0 To AangifteTijdvak - 1
                    If PB1.Value < PB1.Maximum Then
                        PB1.Value = PB1.Value + 1
                    End If
                    If TeKorrigerenTV(XX) > 0 Then

                        TotTeBet(0, XX) = TotTeBet(0, XX) - Int(PkAgh(0, 0, XX))
                        TotTeBet(0, XX) = TotTeBet(0, XX) - Int(Pk50(0, 0, XX))
                        TotTeBet(0, XX) = TotTeBet(0, XX) - Int(Pkjong(0, 0, XX))


                        Oude = "l"
                    End If

                Next XX

                LL.SelectedIndex = LL.Items.Count - 1

                Fase = 94


                Fase = 98
                If LaSerie = False Then LTe = "Klaar. Klik op Volgende." : LL.Items.Add(LTe) : LL.SelectedIndex = LL.Items.Count - 1

            End If
            ' Tel helemaal door voor cumulatieve aangifte

            If CumulatiefLA = True Then

                ' Sums the per-period A-arrays of periods 0 to 12 into the TA year totals. The +=
                ' means these totals grow on top of any earlier value.
                For G3 = 0 To 12
                    TAinglbph += Ainglbph(G3)
                    TAprwaoaof += Aprwaoaof(G3)
                    TAprwgawhk += Aprwgawhk(G3)
                    TAprawf += Aprawf(G3)
                    TAprwgf += Aprwgf(G3)
                    TATotWghZvw += ATotWghZvw(G3)
                    TAIngBijdrZvw += AIngBijdrZvw(G3)

                    TATotLnLbPh += ATotLnLbPh(G3)
                    TATotLnSv += ATotLnSv(G3)
                Next G3


                ' The amounts of each period are truncated with Int before they are added, so
                ' fractions are dropped period by period rather than from the final sum.
                For XX = 0 To 12

                    taAVArboNP += Int(AVArboNP(0, XX))

                    TAPkAgh += Int(ApkAgh(XX))
                    TAPkNw += Int(ApkNw(XX))
                    TAPkoud += Int(ApkOud(XX))
                    TATotTeBet += Int(ATotTeBet(XX))
                    TATotGen += Int(ATotGen(XX))
                    TAcorr += Int(Acorr(XX))
                Next XX
            End If


            Fase = 3277

            ' ===============================================================================================
            ' Dubbele Sofinummers: de bedragen samenvoegen op de eerste werknemer.
            ' ===============================================================================================

            Dim IX1, IXP As Integer


            Oude = SofiDex(1)
            Oude = SofiDex(4)
            Oude = SofiDex(29)

            Fase = 3278
            ' Each filled SofiDex entry starts with count 1. The merge below raises the surviving
            ' entry and lowers merged ones to 0, so a merged entry is not used again as the
            ' target.
            For X = 1 To 9999
                If SofiDex(X) <> "" Then
                    AantIKV(X) = 1
                End If
            Next

            Fase = 3279
            ' For each pair of SofiDex entries whose first nine characters match, the year totals
            ' of the later entry move onto the employee named by the last four characters of the
            ' earlier entry, and the later employee's totals are zeroed. The employee numbers come
            ' from Right(SofiDex, 4), not from X and Y. With three equal entries at 4, 29 and 50,
            ' pass X=4 moves 29 and 50 onto 4, and entries already merged are not used as X again;
            ' AantIKV ends at 3, 0 and 0.
            For X = 1 To 9999
                If SofiDex(X) <> "" AndAlso AantIKV(X) > 0 Then
                    For Y = X + 1 To 9999
                        Fase = 3311
                        If Strings.Left(SofiDex(Y) & "          ", 9) = Strings.Left(SofiDex(X) & "          ", 9) Then
                            IX1 = ConvertToInt32(Strings.Right(SofiDex(X), 4))
                            IXP = ConvertToInt32(Strings.Right(SofiDex(Y), 4))

                            Fase = 3322


                            LnSV(1, IX1, 0) += LnSV(1, IXP, 0)
                            LnLbPh(1, IX1, 0) += LnLbPh(1, IXP, 0)
                            AantVerlUGew(1, IX1, 0) += AantVerlUGew(1, IXP, 0)
                            AantVerlUAow(1, IX1, 0) += AantVerlUAow(1, IXP, 0)
                            UrenLkvOud(IX1, 14) += UrenLkvOud(IXP, 14)
                            UrenLkvAgh(IX1, 14) += UrenLkvAgh(IXP, 14)
                            UrenLkvHer(IX1, 14) += UrenLkvHer(IXP, 14)
                            UrenLkvDgr(IX1, 14) += UrenLkvDgr(IXP, 14)

                            AantIKV(X) += 1

                            Fase = 3344
                            LnSV(1, IXP, 0) = 0
                            LnLbPh(1, IXP, 0) = 0
                            AantVerlUGew(1, IXP, 0) = 0
                            AantVerlUAow(1, IXP, 0) = 0
                            UrenLkvOud(IXP, 14) = 0
                            UrenLkvAgh(IXP, 14) = 0
                            UrenLkvHer(IXP, 14) = 0
                            UrenLkvDgr(IXP, 14) = 0
                            AantIKV(Y) -= 1
                            ' The target employee is marked present, so the merged year totals are
                            ' included wherever EmpsDone is checked.
                            EmpsDone(IX1) = True

                        End If
                    Next Y
                End If
            Next X




            ' Sets the progress bar to full when the count ends normally.
            PB1.Value = PB1.Maximum
        Catch ex As Exception
            ErModule = "Liv - FrmLog2 - Sub Log2Actief"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Stores one income relation's values for employee EmpX in period PerX, reading only between
    ''' the lines Z1 and Z2 that the caller has set. All values are assigned, not added, so the last
    ''' call for an employee and period wins. Amounts for ZW-insured relations go into LnLbPh and
    ''' LnSV, and hours go into the LKV hour arrays.
    ''' </summary>
    Sub Histtellen()

        Try
            Fase = 2


            Dim Aantal, Xdcc As Double
            Xdcc = 1

            Fase = 16
            ' The LnInGld wage is stored for every relation, before and independent of the
            ' insurance checks below.
            Z3 = ZoekInX("<LnInGld>", Z1, Z2)
            If Z3 <> 0 Then LnInGld(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))

            ' ===============================================================================================================
            ' Verzekeringsindicaties ZW, WW en WAO
            ' ===============================================================================================================

            Fase = 30
            ' Only the first "J" found is taken: IndZW sets AAW, else IndWW sets IKV, else IndWAO
            ' sets GGO. At most one of the three is True.
            Dim AAW = False, IKV = False, GGO = False
            Z3 = ZoekInX("<IndZW>", Z1, Z2)

            If Z3 <> 0 Then
                ' Voorwaarde1Verz is only ever set True here, never back to False. A True left
                ' over from an earlier relation for the same employee and period stays.
                If Mid(Ber(Z3), P1, P2 - P1) = "J" Then AAW = True : Voorwaarde1Verz(EmpX, PerX) = True
            End If
            If AAW = False Then
                Fase = 32
                Z3 = ZoekInX("<IndWW>", Z1, Z2)
                If Z3 <> 0 Then
                    If Mid(Ber(Z3), P1, P2 - P1) = "J" Then IKV = True
                End If
                If IKV = False Then
                    Fase = 34
                    Z3 = ZoekInX("<IndWAO>", Z1, Z2)
                    If Z3 <> 0 Then
                        If Mid(Ber(Z3), P1, P2 - P1) = "J" Then GGO = True
                    End If
                End If

            End If


            Fase = 36

            Fase = 37

            ' A relation without ZW but with WW or WAO is recorded as a status fault. It stores
            ' the employee, the 1-based period counted, and the 1-based period of the file itself.
            If AAW = False And (GGO = True Or IKV = True) Then
                ' The counter is raised before it is used, so entries go into rows 1 to 99 and
                ' further faults are dropped once row 99 is filled.
                If VerzStatusTlr < 99 Then

                    VerzStatusTlr = VerzStatusTlr + 1
                    VerzStatusFout(VerzStatusTlr, 0) = EmpX.ToString()
                    VerzStatusFout(VerzStatusTlr, 1) = (PerX + 1).ToString
                    VerzStatusFout(VerzStatusTlr, 2) = (BehandeldTV + 1).ToString
                End If
            End If




            Fase = 301
            ' Geboortedatum voor de AOW-toets

            Dim xGebDat As String = ""
            Z3 = ZoekInX("<Gebdat>", Z1, Z2)
            If Z3 <> 0 Then
                xGebDat = Mid(Ber(Z3), P1, P2 - P1)

            End If
            If xGebDat <> "" Then

                ' The AOW flag is judged against the end date of the period, as returned by
                ' BepaalAower for the birth date. It is left unchanged when Gebdat is missing.
                Voorwaarde4Aow(EmpX, PerX) = BepaalAower(xGebDat, LaTV(PerX, 1))

            End If

            Dim AantVerlUs As Double = 0
            Fase = 40
            ' The hours go into the AOW bucket or the regular bucket for the period, depending on
            ' the AOW flag.
            Z3 = ZoekInX("<AantVerlU>", Z1, Z2)
            If Z3 <> 0 Then
                AantVerlUs = Val(Mid(Ber(Z3), P1, P2 - P1))
                If Voorwaarde4Aow(EmpX, PerX) = True Then
                    AantVerlUAow(0, EmpX, PerX) = AantVerlUs

                Else
                    AantVerlUGew(0, EmpX, PerX) = AantVerlUs
                End If

            End If
            ' ===============================================================================================================
            ' Uren per loonkostenvoordeel
            ' ===============================================================================================================

            Fase = 41
            ' Hours and the two wage amounts are stored only when the relation has hours above
            ' zero. Without hours, this call leaves LnLbPh and LnSV untouched.
            If AantVerlUs > 0 Then
                Fase = 401
                Z3 = ZoekInX("<IndAvrLkvOudrWn>", Z1, Z2)


                If Z3 > 0 Then
                    If Mid(Ber(Z3), P1, P2 - P1) = "J" Then
                        ' AAW True implies Voorwaarde1Verz True, so this test skips the hours
                        ' exactly when the employee is AOW-aged. For example, with ZW and no AOW
                        ' flag, 120 hours times a factor of 1 stores 120.
                        If Voorwaarde4Aow(EmpX, PerX) = True And Voorwaarde1Verz(EmpX, PerX) = True Then

                            Fase = 123
                        Else
                            If AAW = True Then
                                ' For this and the next two LKV indicators, the hours count while
                                ' the period begins within three years of DatAanv, because the
                                ' factor is then 1.
                                Aantal = BepaalTijdsduurfactor(3, PerX)
                                UrenLkvOud(EmpX, PerX) = AantVerlUs * Aantal
                            End If

                        End If

                    End If
                End If
                Fase = 402
                Z3 = ZoekInX("<IndAvrLkvAgWn>", Z1, Z2)

                If Z3 > 0 Then
                    If Mid(Ber(Z3), P1, P2 - P1) = "J" Then
                        If Voorwaarde4Aow(EmpX, PerX) = True And Voorwaarde1Verz(EmpX, PerX) = True Then
                            Fase = 123
                        Else
                            If AAW = True Then


                                Aantal = BepaalTijdsduurfactor(3, PerX)
                                UrenLkvAgh(EmpX, PerX) = AantVerlUs * Aantal
                                Getal = UrenLkvAgh(EmpX, PerX)
                                Fase = 123

                            End If
                        End If
                    End If
                End If
                Fase = 403
                Z3 = ZoekInX("<IndAvrLkvDgBafSb>", Z1, Z2)


                If Z3 > 0 Then
                    If Mid(Ber(Z3), P1, P2 - P1) = "J" Then
                        If Voorwaarde4Aow(EmpX, PerX) = True And Voorwaarde1Verz(EmpX, PerX) = True Then

                        Else
                            If AAW = True Then
                                Aantal = BepaalTijdsduurfactor(3, PerX)
                                UrenLkvDgr(EmpX, PerX) = AantVerlUs * Aantal
                            End If

                        End If
                    End If

                End If
                Fase = 404
                Z3 = ZoekInX("<IndAvrLkvHpAgWn>", Z1, Z2)
                If Z3 > 0 Then
                    If Mid(Ber(Z3), P1, P2 - P1) = "J" Then
                        If Voorwaarde4Aow(EmpX, PerX) = True And Voorwaarde1Verz(EmpX, PerX) = True Then

                        Else
                            If AAW = True Then
                                ' The fourth indicator uses a one-year window from DatAanv instead
                                ' of three years.
                                Aantal = BepaalTijdsduurfactor(1, PerX)
                                UrenLkvHer(EmpX, PerX) = AantVerlUs * Aantal
                            End If

                        End If
                    End If
                End If

                Fase = 410
                ' The tax wage and the social-insurance wage are stored only for ZW-insured
                ' relations with hours.
                If AAW = True Then

                    Fase = 2
                    Z3 = ZoekInX("<LnLbPh>", Z1, Z2)
                    If Z3 <> 0 Then
                        LnLbPh(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
                    End If

                    Fase = 4
                    Z3 = ZoekInX("<LnSV>", Z1, Z2)
                    If Z3 <> 0 Then

                        LnSV(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
                    End If


                End If

            End If
        Catch ex As Exception
            ErModule = "Liv - FrmLog2 - Sub HistTellen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns 1 when period ffPeriode of LaTV begins on or before the last day of a window of
    ''' Jaren years counted from DatAanv in the current relation, and 0 otherwise. The window ends
    ''' the day before the anniversary. The first two branches together come down to "period start
    ''' on or before that day".
    ''' </summary>
    Function BepaalTijdsduurfactor(Jaren As Integer, ffPeriode As Integer) As Double
        Dim TScorrfactor As Double = 1
        Try

            Dim Gebdat As String = ""
            Dim Yz As Integer = 0

            Yz = ZoekInX("<DatAanv>", Z1, Z2)

            If Yz <> 0 Then
                Gebdat = Mid(Ber(Yz), P1, P2 - P1)
            End If
            ' For example, with Jaren = 3 the window ends one day before the third anniversary of
            ' DatAanv. A period that starts after that day gives 0.
            Dim aowdat = DateAdd(DateInterval.Year, Jaren, CDatum(Gebdat, "00/00/0000"))
            aowdat = DateAdd(DateInterval.Day, -1, aowdat)
            If EmpX = 3 And ffPeriode = 1 Then
                Fase = 123
            End If
            If CDatum(LaTV(ffPeriode, 0), "00/00/0000") <= aowdat And CDatum(LaTV(ffPeriode, 1), "00/00/0000") >= aowdat Then
                Fase = 123
                TScorrfactor = 1
            ElseIf CDatum(LaTV(ffPeriode, 1), "00/00/0000") <= aowdat Then
                TScorrfactor = 1
            Else
                TScorrfactor = 0

            End If

        Catch ex As Exception
            ErModule = "Liv - FrmLog2 - Sub BepaalTijdsduurfactor"
            ErPres()
        End Try
        Return TScorrfactor
    End Function

    ''' <summary>
    ''' Clears employee EmpX's five per-period values for period PerX and for every earlier period
    ''' down to 0. EmpX and PerX must be set before the call.
    ''' </summary>
    Sub IntrekTellen()

        ' LnLbPh wegstrepen en sv 
        Try

            For XChk = PerX To 0 Step -1
                LnLbPh(0, EmpX, XChk) = 0
                LnSV(0, EmpX, XChk) = 0
                LnInGld(0, EmpX, XChk) = 0
                AantVerlUGew(0, EmpX, XChk) = 0
                AantVerlUAow(0, EmpX, XChk) = 0
            Next XChk

        Catch ex As Exception
            ErModule = "Liv - FrmLog2 - Sub Intrektellen"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Quits the whole application through QuitApplication after clearing the error context.
    ''' </summary>
    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click

        Try
            Fase = 0
            ErBnaam = ""

            QuitApplication()
        Catch ex As Exception
            ErModule = "Liv - FrmLog2 - CmdX_Click"
            ErPres()
        End Try

    End Sub

    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Clears the shared counters through AlleVarLeeg before going back to employer
            ' selection. A new count then does not add onto the values of this one.
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "Liv - FrmLog2 - CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts the count after the form is visible, so the log list and progress bar can be seen
    ''' while files are read. A fatal result blocks Volgende. Otherwise, when AllTheWay is set, the
    ''' OK step runs on its own.
    ''' </summary>
    Private Sub Frm3Log2_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            If Act2Gedaan = False Then
                Act2Gedaan = True
                Log2Actief()
                Fase = 100
                ' FataalFout is not cleared in this class, so a value left True from before also
                ' blocks the button.
                If FataalFout = True Then
                    cmdOK.Enabled = False
                    MessKop = "Loonaangifte stopt"
                    MessBody = "Er zijn fatale fouten. U mag niet verder. Kijk in het logboek hieronder."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Else

                    cmdOK.Enabled = True
                    ' With AllTheWay set, the click handler runs directly. In cumulatief mode this
                    ' opens FrmPrLiv and closes the form without the user clicking.
                    If AllTheWay = True Then
                        cmdOK_Click(sender, e)
                    End If

                End If
                cmdX.Enabled = True
            End If

        Catch ex As Exception
            ErModule = "Liv - FrmLog2 - FrmLog2_Shown"
            ErPres()
        End Try
    End Sub

End Class
