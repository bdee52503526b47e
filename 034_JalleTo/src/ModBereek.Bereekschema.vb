' A2Bereekschema prepares the wage lines in Wlk and then chooses one calculation route for the
' payslip array SL: salary split, gross-from-net (A31RaamBNNB) with or without a car line,
' net-to-gross (A32RaamNettoBruto), or the plain run A30RaamBrutoNetto. Before choosing, it
' removes zero-count lines flagged "J" at position 15 or 16 of their LK(4) string and sums flagged
' net amounts into NW(0) and BNNBB. For hourly workers with a net amount, it lifts a car line out
' of Wlk and appends it again after the first pass. A30RaamBrutoNetto runs a fixed chain of steps
' after clearing SL, and A31RaamBNNB runs a first net pass whose result it hands to
' A32RaamNettoBruto. All routines share module state (Wlk, WlkLaatste, NW, UW, SL, LK), and Fase
' is updated step by step, so it holds the last stage reached when a Catch sets ErModule and calls
' ErPres.
Imports SelnoDor.GeneralFunctions

Partial Module ModBereek

    Public Sub A2Bereekschema()
        Try
            Fase = 0
            ErBnaam = ""
            Dim AutoAon As String = ""
            Dim AutoAom As String = ""
            Dim AutoBware As String = ""
            Dim AutoBareenheid As String = ""
            OntdubbelVraag = False
            OntdubbelVast = False
            UurVerhogingVakDagenGedaan = False
            UurVerhogingUitzendGedaan = False

            AwfJongere = False
            AwfJongOnderGrens = False

            Dim i As Integer
            'Wiss
            Fase = 3
            ' The scan restarts after every removal because the shift changes the indices. It ends
            ' when a full pass removes nothing and Fout stays 0. Each line's LK row is its code in
            ' Wlk(1,i) minus 100; for example, code "105" reads LK(4,5).
            Do
                Fout = 0
                For i = 1 To WlkLaatste
                    If Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 15, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 16, 1) = "J" Then
                        If Val(Wlk(3, i)) = 0 Then
                            ' Each slot takes the content of the next one up to WlkLaatste, so the
                            ' old last slot receives whatever sits at WlkLaatste+1 and then lies
                            ' outside the reduced count.
                            For j As Integer = i To WlkLaatste
                                Wlk(0, j) = Wlk(0, j + 1)
                                Wlk(1, j) = Wlk(1, j + 1)
                                Wlk(2, j) = Wlk(2, j + 1)
                                Wlk(3, j) = Wlk(3, j + 1)
                                Wlk(4, j) = Wlk(4, j + 1)
                            Next
                            WlkLaatste = WlkLaatste - 1
                            Fout = 1
                            Exit For
                        End If
                    End If
                Next
            Loop While Fout = 1

            Fase = 22 'BepaalUurLoonB
            Oude = Wlk(1, 1)
            BepaalUurLoon(False)
            Fase = 24
            Oude = Wlk(1, 1)
            TelNettoBrutoLK()
            Fase = 25
            Dim XLL As Integer
            ' XLL is 1 when BepaalOfErBrutoLoonIs returns True and 0 otherwise; together with
            ' NW(0) and AvdZmNU it selects the route below.
            If BepaalOfErBrutoLoonIs() Then XLL = 1 Else XLL = 0

            Fase = 30
            ' This only runs for hourly employees with a positive net and no gross wage: lines
            ' flagged "J" at position 19 or 20 of LK(4) add their Wlk(2) amount to NW(0).
            If NW(0) > 0 And DitIsEenUurloner And XLL = 0 Then
                For i = 1 To WlkLaatste
                    If Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 19, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 20, 1) = "J" Then
                        NW(0) = NW(0) + Val(Wlk(2, i))
                    End If
                Next i
                Fase = 32
                For i = 1 To WlkLaatste
                    ' Lines whose LK(4) starts with exactly this 25-character pattern also add
                    ' their amount. If the running total then equals zero, NW(0) becomes 10 and
                    ' NetNul is set, which keeps the later NW(0) > 0 tests true. For example,
                    ' NW(0) = 50 plus a line of -50 gives 0, which then becomes 10.
                    If Left(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 25) = "0000000001NNNNNNNNNNNNNNN" Then
                        NW(0) = NW(0) + Val(Wlk(2, i))
                        If NW(0) = 0 Then
                            NW(0) = 10
                            NetNul = True
                        End If
                    End If
                Next i
            End If

            Fase = 31
            'Auto bij uurloners
            AutoAon = ""
            AutoAom = ""
            AutoBware = ""
            AutoBareenheid = ""

            Dim aantW1 As String = Wlk(1, 1)
            AvdZmNU = False
            ' Only the first line with "A" at position 28 is taken. Its columns 1 to 4 are kept in
            ' the Auto variables so the line can be appended again after the first pass. Column 0
            ' is neither saved nor shifted.
            If NW(0) > 0 And DitIsEenUurloner Then
                Oude = "N"
                Dim IndexAutoup As Integer = 0
                For i = 1 To WlkLaatste
                    If Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 28, 1) = "A" Then
                        Oude = "J"
                        IndexAutoup = i
                        Exit For
                    End If
                Next
                If Oude = "J" Then
                    AutoAon = Wlk(1, IndexAutoup)
                    AutoAom = Wlk(2, IndexAutoup)
                    AutoBware = Wlk(3, IndexAutoup)
                    AutoBareenheid = Wlk(4, IndexAutoup)
                    For i = IndexAutoup To WlkLaatste + 1
                        Wlk(1, i) = Wlk(1, i + 1)
                        Wlk(2, i) = Wlk(2, i + 1)
                        Wlk(3, i) = Wlk(3, i + 1)
                        Wlk(4, i) = Wlk(4, i + 1)
                    Next
                    WlkLaatste -= 1
                    ' NW and UW are shifted with the lines so NW(i) and UW(i) stay paired with line i of Wlk.
                    For i = IndexAutoup To WlkLaatste
                        NW(i) = NW(i + 1)
                        UW(i) = UW(i + 1)
                    Next
                    ' After the loop i equals WlkLaatste + 1, so this clears the NW and UW slots left free
                    ' at the end. Example: with 5 lines and the car line at 2, WlkLaatste becomes
                    ' 4 and NW(5) is zeroed.
                    NW(i) = 0
                    UW(i) = 0
                    ' AvdZmNU records that a car line was lifted out, and it steers the choice of
                    ' route below.
                    AvdZmNU = True
                    ByzVerm = "NettoUurloner met Auto"
                End If

            End If
            Fase = 34
            'BNNB
            Dim BNNBB As Double = 0
            ' BNNBB repeats the two sums made for NW(0) above, but in a local variable, without
            ' the hourly-worker condition and without the zero-to-10 rule. It is the net amount
            ' later passed to A32RaamNettoBruto.
            If NW(0) > 0 And XLL = 0 Then
                For i = 1 To WlkLaatste
                    If Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 19, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 20, 1) = "J" Then
                        BNNBB += Val(Wlk(2, i))
                    End If
                Next i
                Fase = 32
                For i = 1 To WlkLaatste
                    If Left(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 25) = "0000000001NNNNNNNNNNNNNNN" Then
                        BNNBB += Val(Wlk(2, i))
                    End If
                Next i
            End If

            Fase = 36
            Dim SplitBez As Boolean = False
            For i = 1 To WlkLaatste
                ' The first line with "Y" at position 28 marks a salary split, and its index is
                ' stored in SalSplitLknr.
                If Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 28, 1) = "Y" Then
                    SplitBez = True
                    ByzVerm = "SalarySplit"
                    SalSplitLknr = i
                    Exit For
                End If
            Next i
            ' A split also needs a line whose LK(3) is "01". If one exists, Oude takes that line's
            ' code; if not, the split is dropped, and the message is shown only when both Bulken
            ' and TWK are False.
            If SplitBez Then
                Fout = 0
                For i = 1 To WlkLaatste
                    If LK(3, ConvertToInt32(Wlk(1, i)) - 100) = "01" Then
                        Fout = 1
                        Exit For
                    End If
                Next i
                If Fout = 1 Then
                    Oude = Wlk(1, i)
                Else

                    If Bulken = False And TWK = False Then
                        Oude = "Er is een loonkode met Salary Split."
                        Oude = Oude & Environment.NewLine
                        Oude = Oude & "Maar er is geen gewoon loon. Salary Split wordt niet toegepast."
                        MessKop = "Salary Split"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    SplitBez = False
                End If
            End If

            Fase = 38
            Dim iIndex As Integer = WlkLaatste
            ' The branches are tested in order, so a salary split overrides every other route and
            ' the car-line routes are tried before the plain net and BNNB routes. The final Else,
            ' which is the plain run, covers the remaining cases, for example NW(0) = 0.
            If SplitBez Then

                A33RaamSalarySplit()

            ElseIf AvdZmNU And NW(0) > 0 And XLL = 1 Then 'BNNB
                Fase = 42
                A31RaamBNNB()

                ' In the construction sector, EmpUurL is recomputed and written to SL(18,1)
                ' rounded to two decimals. This is repeated after each pass so SL(18,1) matches
                ' the last run.
                If sectorBouw Then
                    BepaalUurLoon(False)
                    SL(18, 1) = DoubleToDecs(EmpUurL, 2)
                End If

                'wat uit BNNB aanradingen ingevuld is, zetten we bij de redewijzigingen
                WlkLaatste += 1
                Wlk(1, WlkLaatste) = AutoAon
                Wlk(2, WlkLaatste) = AutoAom
                Wlk(3, WlkLaatste) = AutoBware
                Wlk(4, WlkLaatste) = AutoBareenheid
                LeegmakenSLarray()
                A30RaamBrutoNetto()

                If sectorBouw Then
                    BepaalUurLoon(False)
                    SL(18, 1) = DoubleToDecs(EmpUurL, 2)
                End If


            ElseIf AvdZmNU = True And XLL = 1 Then 'wat uit BNNB aanradingen ingevuld is, zetten we bij de redewijzigingen
                Fase = 38
                A31RaamBNNB()

                If sectorBouw Then
                    BepaalUurLoon(False)
                    SL(18, 1) = DoubleToDecs(EmpUurL, 2)
                End If

                WlkLaatste += 1
                Wlk(1, WlkLaatste) = AutoAon
                Wlk(2, WlkLaatste) = AutoAom
                Wlk(3, WlkLaatste) = AutoBware
                Wlk(4, WlkLaatste) = AutoBareenheid
                LeegmakenSLarray()
                A30RaamBrutoNetto()

                If sectorBouw Then
                    BepaalUurLoon(False)
                    SL(18, 1) = DoubleToDecs(EmpUurL, 2)
                End If

            ElseIf AvdZmNU Then 'uurloners met netto bedrag
                Fase = 39
                ' Here the net-to-gross pass runs first with BNNBB. The car line is then appended
                ' and the plain run follows.
                A32RaamNettoBruto(BNNBB)

                If sectorBouw Then
                    BepaalUurLoon(False)
                    SL(18, 1) = DoubleToDecs(EmpUurL, 2)
                End If

                WlkLaatste += 1
                Wlk(1, WlkLaatste) = AutoAon
                Wlk(2, WlkLaatste) = AutoAom
                Wlk(3, WlkLaatste) = AutoBware
                Wlk(4, WlkLaatste) = AutoBareenheid
                WlkLaatste = 2
                LeegmakenSLarray()
                A30RaamBrutoNetto()

                If sectorBouw Then
                    BepaalBterUurloon(False, 2)
                Else
                    BepaalUurLoon(False)
                    SL(18, 1) = DoubleToDecs(EmpUurL, 2)
                End If

            ElseIf NW(0) <> 0 And XLL = 0 Then
                Fase = 40 'nettoloners met netto bedrag
                A32RaamNettoBruto(BNNBB)

                If sectorBouw Then
                    BepaalBterUurloon(False, 2)
                Else
                    BepaalUurLoon(False)
                    SL(18, 1) = DoubleToDecs(EmpUurL, 2)
                End If

            ElseIf NW(0) > 0 And XLL = 1 Then 'BNNB
                Fase = 42
                A31RaamBNNB()

                If sectorBouw Then
                    BepaalBterUurloon(False, 2)
                Else
                    BepaalUurLoon(False)
                    SL(18, 1) = DoubleToDecs(EmpUurL, 2)
                End If

            Else
                Fase = 44
                A30RaamBrutoNetto()

                If sectorBouw Then
                    BepaalBterUurloon(False, 2)
                End If
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A2Bereekschema"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' LeegmakenSLarray keeps SL(15,3) and SL(14,3) across BoekingLeeg by saving them before the
    ''' call and writing them back after it. It then zeroes the Tm totals and resets volloonGedaan.
    ''' </summary>
    Public Sub LeegmakenSLarray()
        Try
            Fase = 0
            ErBnaam = ""
            Dim aAvbnt As String = ""
            Dim aAvgpw As String = ""
            aAvgpw = SL(15, 3)
            aAvbnt = SL(14, 3)
            BoekingLeeg()
            SL(15, 3) = aAvgpw
            SL(14, 3) = aAvbnt
            TmWe = 0
            TmWa = 0
            TmZvw = 0
            TmAof = 0
            TmAok = 0
            TmZvwV = 0
            volloonGedaan = False
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - LeegmakenSLarray"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' The steps run in this fixed order after the reset. An exception in any step skips the rest
    ''' of the chain and goes to the Catch.
    ''' </summary>
    Public Sub A30RaamBrutoNetto()
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 20
            LeegmakenSLarray()
            A4Basisgegevens()
            A5RaamInhoudingen()
            LHWijzigTabel()
            Diversen()
            BerekenenNettoLoon()
            LKV()
            BerekenenKostprijs()
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A30RaamBrutoNetto"
            ErPres()
        End Try
    End Sub

    Public Sub A31RaamBNNB()
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 2
            LeegmakenSLarray()
            Dim ovWkDg As Double
            Dim KM As Boolean = False
            ' The scan covers lines flagged "J" at position 11, 12 or 15. KM ends True only if
            ' every such line has "1" at position 31; the first line without it sets KM False and
            ' stops the scan. When KM is True, loonDagen is zeroed for the first pass and restored
            ' from ovWkDg before A32RaamNettoBruto.
            For i = 1 To WlkLaatste
                If Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 11, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 15, 1) = "J" Then
                    If Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 31, 1) = "1" Then
                        KM = True
                        ovWkDg = loonDagen
                    Else
                        KM = False
                        Exit For
                    End If
                End If
            Next
            'Eerst de nettolopers uitrekenen
            If KM Then
                loonDagen = 0
            End If
            Fase = 4
            ' Lines carrying a net NW(w) have Wlk(2) and Wlk(3) emptied for the first pass. After
            ' BerekenenNettoLoon, those columns get NW(w) and UW(w) back, formatted to two
            ' decimals.
            For w = 1 To WlkLaatste
                If NW(w) <> 0 Then
                    Wlk(2, w) = ""
                    Wlk(3, w) = ""
                End If
            Next w

            Fase = 8
            A4Basisgegevens()
            A5RaamInhoudingen()
            LHWijzigTabel()
            Diversen()
            BerekenenNettoLoon()

            Fase = 10
            Dim Netto As Double
            ' The net read from SL(3,5) is both added to NW(0) and passed on as the target amount
            ' of A32RaamNettoBruto.
            Netto = Val(SL(3, 5))
            NW(0) += Val(SL(3, 5))
            For w = 1 To WlkLaatste
                If NW(w) <> 0 Then
                    Wlk(2, w) = DoubleToDecs(NW(w), 2)
                    Wlk(3, w) = DoubleToDecs(UW(w), 2)
                End If
            Next w
            Fase = 18
            If KM Then
                loonDagen = ovWkDg
            End If
            A32RaamNettoBruto(Netto)
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A31RaamBNNB"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Basisgegevens van de slip: rijen 1 t/m 19 uit periode, Emp() en WG(), de looncomponenten
    ''' uit Wlk() vanaf rij 20 (omschrijving 0, code 1, eenheidsprijs 2, bedrag 3, aantal 4) en
    ''' SlLaatste op de laatste looncomponent. Een vrijval ("Vrijval95n" in Wlk(4)) krijgt "95n" in kolom 5.
    ''' </summary>
    Public Sub A4Basisgegevens()
        Try
            Fase = 0 : ErBnaam = ""
            SL(1, 1) = "STARTSLIP"
            SL(1, 2) = JalleToBas.Periode
            SL(1, 3) = JalleToBas.PerDatum
            SL(1, 4) = Now.ToString("dd/MM/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
            SL(1, 5) = Emp(17)
            Fase = 2
            SL(2, 4) = Emp(94) & "*" & Emp(95)
            SL(2, 6) = Emp(40)
            SL(2, 7) = Emp(58)
            SL(2, 8) = If(Val(Emp(77)) = 1, "Student", "")
            BepaalCodeTabel()
            SL(3, 3) = DoubleToString(loonDagen)
            SL(3, 4) = DoubleToString(ZD)
            SL(4, 2) = Emp(93)
            SL(4, 3) = IntegerToString(Leeftijd)
            SL(4, 5) = DoubleToDecs(Val(BasisLoon), 2)
            SL(4, 6) = Emp(93)
            SL(4, 11) = WG(18)
            ' Index 23 of Emp(58), its 24th character, sets SL(4,13). The length test yields "0"
            ' for shorter strings instead of letting Substring throw.
            SL(4, 13) = If(Emp(58).Length > 23 AndAlso Emp(58).Substring(23, 1) = "1", "1", "0")
            Fase = 5
            SL(5, 5) = DoubleToDecs(Val(BasisUurL), 2)
            SL(5, 7) = sociaalInformatie.Jaarurennorm.ToString
            SL(5, 8) = sociaalInformatie.contractDuur.ToString
            SL(5, 9) = sociaalInformatie.SchriftelijkeAO.ToString
            SL(5, 10) = If(sociaalInformatie.invloedVerzekeringsPlicht = 4 Or sociaalInformatie.invloedVerzekeringsPlicht = 5, "1", "0")
            SL(5, 11) = Emp(58).Substring(19, 1)
            ' The label joins the three contract flags. For example, SL(5,8) = "0", SL(5,9) = "1"
            ' and SL(5,10) = "0" give "Onbepaalde tijd Schr".
            SL(5, 13) = If(SL(5, 8) = "0", "Onbepaalde tijd", "Bepaalde tijd") & If(SL(5, 9) = "1", " Schr", " Niet Schr") & If(SL(5, 10) = "1", " Oproep", "")
            SL(10, 1) = Emp(14)
            SL(10, 2) = Emp(19)
            SL(10, 10) = olpInformatie.verbijzonderingIkvCode
            SL(11, 7) = sociaalInformatie.invloedVerzekeringsPlicht.ToString
            ' Tien vlaggen (kortingen, uurverhogingen) die de berekening per positie op 1 zet.
            SL(17, 4) = "0000000000"
            SL(18, 2) = Emp(10)
            ' Loonheffing, werknemersverzekeringen, Zvw en Sv-loon; na de AOW-maand geen werknemersverzekeringen.
            SL(19, 2) = "1" & If(RechtAowEindMnd, "0", "1") & "1" & If(RechtAowEindMnd, "0", "1")
            Fase = 20
            For i As Integer = 1 To WlkLaatste
                ' Wage line i goes to row 19 + i, so three lines fill rows 20 to 22 and SlLaatste
                ' becomes 22. Columns 2 and 3 of SL take Wlk(4) and Wlk(2), not the same column
                ' numbers.
                Dim r As Integer = 19 + i
                SL(r, 0) = Wlk(0, i)
                SL(r, 1) = Wlk(1, i)
                SL(r, 2) = Wlk(4, i)
                SL(r, 3) = Wlk(2, i)
                SL(r, 4) = Wlk(3, i)
                SL(r, 5) = ""
                ' When Wlk(4) contains "Vrijval", SL(r,2) keeps the text before it and SL(r,5) the
                ' text after it, since VrijvalPos + 7 skips the seven letters. For example,
                ' "2Vrijval95n" gives "2" and "95n".
                Dim VrijvalPos As Integer = InStr(Wlk(4, i) & "", "Vrijval")
                If VrijvalPos > 0 Then
                    SL(r, 2) = Left(Wlk(4, i), VrijvalPos - 1)
                    SL(r, 5) = Mid(Wlk(4, i), VrijvalPos + 7)
                End If
            Next
            SlLaatste = 19 + WlkLaatste
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A4Basisgegevens"
            ErPres()
        End Try
    End Sub

End Module
