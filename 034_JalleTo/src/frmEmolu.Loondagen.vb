' Handles entry of the payroll-day count on the emolument form, plus a prompt for a weighted
' sickness percentage on the regulation wage. When the days field is left, the code checks the
' count against the employee's pay-period setting and rescales the day-dependent wage lines. It
' then recomputes the expected day count and offers to scale the salary and hours proportionally,
' or to zero them. Results pass between handlers through shared state such as loonDagen,
' DagenGotFocus, Wlk with WlkLaatste, StatusVan, TabelChange, TabelVraagGesteld and
' SalAanpasWyzDag. GotFocus must run before LostFocus, because the day count it stores is the base
' for proportional scaling.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Imports JalleTo.JalleToBas

Partial Public Class frmEmolu
    Inherits Form
    ''' <summary>
    ''' Asks for the percentage only when SectorPFZW is set. Oude serves both as the message buffer
    ''' and as the result: it is left as "ForceClose" when Emp(57) parses to 0 while GZiekProcent is
    ''' not 100.
    ''' </summary>
    Public Sub VraagPercentageRegelingLoon()
        Try
            ' Reset first, so a non-PFZW call, or a failure before parsing, leaves the multiplier
            ' at 100.
            PfzwZiekProc = 100
            If SectorPFZW Then
                Oude = "U heeft ziektedagen ingegeven."
                Oude += Environment.NewLine
                Oude += "In de CAO wordt bepaald met hoeveel procent het Regelingloon verlaagd moet/mag worden (op grond waarvan de pensioenpremie berekend wordt)."
                Oude += Environment.NewLine
                Oude += "Daarnaast kan een werknemer een deel van een maand (tijdvak) ziek zijn."
                Oude += Environment.NewLine
                Oude += "Geef hier het gewogen gemiddelde percentage op om het Regelingloon mee te vermenigvuldigen."
                Oude += Environment.NewLine
                Oude += "Voorbeeld:"
                Oude += Environment.NewLine
                Oude += "De werknemer is halverwege de maand ziek geworden en wordt 30% gekort: U geeft 85 op."
                Oude += Environment.NewLine
                Oude += "Dat is (0,5 x 100 + 0,5 x 70) gedeeld door 2."
                Oude += Environment.NewLine
                Oude += "Als u gewoon alles doorbetaald gebruikt u 100."
                Oude += Environment.NewLine
                ' The dialog offers "100" as its default. A cancelled InputBox returns an empty
                ' string, which the next check also turns into 100.
                InpBoxAntw = Interaction.InputBox(Oude, "Zorg en Welzijn Ziekte", "100")
                If InpBoxAntw = "" Then
                    InpBoxAntw = "100"
                End If
                ' Val only accepts a dot as decimal separator, so "85,5" becomes "85.5" and gives
                ' 85.5. Without this line Val would stop at the comma and give 85.
                InpBoxAntw = InpBoxAntw.Replace(",", ".")
                PfzwZiekProc = Val(InpBoxAntw)
                ' Runs after the percentage is parsed, so PfzwZiekProc is set even when the
                ' warning then marks the calculation for closing. For example, a sickness
                ' percentage of 70 with Emp(57) = "0" triggers it.
                If Val(Emp(57)) = 0 And Val(GZiekProcent.Text) <> 100 Then
                    Oude = "Er is nog geen Regelingloon berekend en dat kan LogiSal niet zelf doen in combinatie met " & GZiekProcent.Text & "% ziekengeld."
                    Oude += Environment.NewLine
                    Oude += "Sluit deze berekening en ga eerst naar Werknemer tab LoonED (linksonder) en klik daar op het uitroepteken."
                    MessageBox.Show(Oude, "Zorg Welzijn Ziek Regelingloon", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Oude = "ForceClose"
                End If
            End If
        Catch ex As Exception
            ' ErModule is set before ErPres so the error report names this routine.
            ErModule = "JalleToN - FrmEmolu - Sub VraagPercentageRegelingLoon"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Snapshot of the day count on entry. LostFocus divides by it to scale salary and hours, and
    ''' skips that scaling when it is 0.
    ''' </summary>
    Private Sub GLD_GotFocus(sender As Object, e As EventArgs) Handles GLD.GotFocus
        Try
            DagenGotFocus = GLD.GetalAsDouble
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - GLD-GotFocus"
            ErPres()
        End Try
    End Sub
    Private Sub GLD_LostFocus(sender As Object, e As EventArgs) Handles GLD.LostFocus
        Dim DagenLoon, GewijzigdeDagenProc As Double
        Dim i, j, k As Integer
        Try
            ' Fase is overwritten at each stage of this handler as a progress marker.
            Fase = 0
            ErBnaam = ""
            Fase = 3
            ' A blank or "0" entry is normalised to "0.00", so every later Val call and the zero
            ' branch see 0.
            If Trim(GLD.Text) = "" Then
                GLD.Text = "0.00"
            End If
            If Trim(GLD.Text) = "0" Then
                GLD.Text = "0.00"
            End If
            Fase = 5
            ' The validation and recalculation run only when StatusVan is not "VanDoeLkToevoeg",
            ' StatusKnoppenAan is off and the field differs from the stored loonDagen. Otherwise
            ' only the final assignment to loonDagen happens.
            If StatusVan <> "VanDoeLkToevoeg" AndAlso
                        Not StatusKnoppenAan AndAlso
                        Val(GLD.Text) <> loonDagen Then
                Fase = 7
                ' When Emp(90) is 4, a count above 1 only sets a marker and shows no dialog.
                ' Emp(90) values 1 and 2 get the week limit of 5 and the four-week limit of 20
                ' shown in the messages.
                If Val(Emp(90)) = 4 And Val(GLD.Text) > 1 Then
                    Fase = 6
                Else
                    If Val(Emp(90)) = 1 And Val(GLD.Text) > 5 Then
                        Fase = 8
                        Oude = "Deze werknemer staat op verloning per week. Het maximaal aantal dagen is dan 5."
                        Oude += Environment.NewLine
                        Oude += "Deze instelling vindt u bij WERKNEMER tab LOON E.D. linksboven."
                        Oude += Environment.NewLine
                        Oude += "Wilt u het aantal dagen stellen op 5 ?"
                        MessKop = "Aantal dagen onjuist"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Try
                            Me.BringToFront()
                        Catch exce As Exception
                        End Try
                        ' Yes writes 5 to both the field and loonDagen. No keeps the typed count.
                        ' Either way loonDagen equals the field, so later comparisons between the
                        ' two see no change unless DagTel recomputes loonDagen.
                        If Antw = DialogResult.Yes Then
                            GLD.Text = "5"
                            loonDagen = 5
                        ElseIf Antw = DialogResult.No Then
                            loonDagen = Val(GLD.Text)
                        End If
                    Else
                        If Val(Emp(90)) = 2 And Val(GLD.Text) > 20 And
                                    Val(lblNaam.Text) <> 1 And Val(lblNaam.Text) <> 13 Then
                            Fase = 10
                            Oude = "Deze werknemer staat op verloning per 4-weken. Het maximaal aantal dagen is dan 20."
                            Oude += Environment.NewLine
                            Oude += "Behalve in periode 1 en 13."
                            Oude += Environment.NewLine
                            Oude += "Deze instelling vindt u bij WERKNEMER tab LOON E.D. linksboven."
                            Oude += Environment.NewLine
                            Oude += "Wilt u het aantal dagen stellen op 20 ?"
                            MessKop = "Aantal dagen onjuist"
                            MessBody = Oude
                            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            ' Unlike the weekly branch, Yes changes only the field text and leaves
                            ' loonDagen at its old value, so later comparisons still see a change.
                            If Antw = DialogResult.Yes Then
                                GLD.Text = "20"
                            Else
                                loonDagen = Val(GLD.Text)
                            End If
                            Try
                                Me.BringToFront()
                            Catch exce As Exception
                            End Try
                        End If
                    End If
                End If
                Fase = 2
                Fase = 4
                Fase = 127
                ' For each wage line, the LK text at index Wlk(1,i) − 100 is read at position 30.
                ' A "D" there gives amount = days × Wlk(4,i), and a "Z" uses days minus GZD
                ' instead. For example, 20 days, GZD 3 and rate 50 give (20 − 3) × 50 = 850.00.
                ' Both cases also store the day text in Wlk(3,i).
                If WlkLaatste > 0 Then
                    For i = 1 To WlkLaatste
                        If Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 30, 1) = "D" Then
                            GewijzigdeDagenProc = Val(GLD.Text) * Val(Wlk(4, i))
                            GewijzigdeDagenProc = AfrondXDec(GewijzigdeDagenProc, 2)
                            Wlk(3, i) = GLD.Text
                            Wlk(2, i) = DoubleToString(GewijzigdeDagenProc)
                        ElseIf Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 30, 1) = "Z" Then
                            GewijzigdeDagenProc = (Val(GLD.Text) - Val(GZD.Text)) * Val(Wlk(4, i))
                            GewijzigdeDagenProc = AfrondXDec(GewijzigdeDagenProc, 2)
                            Wlk(3, i) = GLD.Text
                            Wlk(2, i) = DoubleToString(GewijzigdeDagenProc)
                        End If
                    Next i
                    Fase = 131
                    ' Reset only inside this block, so with no wage lines DitIsEenUurloner keeps
                    ' whatever value it already had.
                    DitIsEenUurloner = False
                    ' A "J" at position 12 or 14 on any line marks the employee as hourly, and the
                    ' first match ends the search.
                    For k = 1 To WlkLaatste
                        If Mid(LK(4, ConvertToInt32(Wlk(1, k)) - 100), 12, 1) = "J" Or
                                        Mid(LK(4, ConvertToInt32(Wlk(1, k)) - 100), 14, 1) = "J" Then
                            DitIsEenUurloner = True
                            Exit For
                        End If
                    Next k
                End If
                Fase = 141
                '       Aantal dagen berekenen
                GewijzigdeDagenProc = 0
                If Not DitIsEenUurloner Then
                    ' Emp(86) must be exactly 28 characters long: seven 4-digit fields, each
                    ' divided by 100 before being passed to DagTel. For example, "0800" gives
                    ' 8.00. The count spans the period start up to PerDatum.
                    If Len(Emp(86)) = 28 And Val(Emp(86)) <> 0 And IsDatum(PerBeginDd) Then
                        loonDagen = DagTel(ConvDatum(PerBeginDd), ConvDatum(PerDatum),
                                           Val(Strings.Left(Emp(86), 4)) / 100,
                                           Val(Mid(Emp(86), 5, 4)) / 100,
                                           Val(Mid(Emp(86), 9, 4)) / 100,
                                           Val(Mid(Emp(86), 13, 4)) / 100,
                                           Val(Mid(Emp(86), 17, 4)) / 100,
                                           Val(Mid(Emp(86), 21, 4)) / 100,
                                           Val(Mid(Emp(86), 25, 4)) / 100)
                    End If
                    Fase = 147
                    ' Salary scaling is considered only when the recomputed count is nonzero and
                    ' differs from the entry.
                    If Val(GLD.Text) <> loonDagen And loonDagen <> 0 Then
                        DagenLoon = 0
                        ' Takes the amount of the first line with "J" at any of positions 11 to 14
                        ' and keeps its index in j. If none matches, DagenLoon stays 0 and j stays
                        ' 0.
                        If WlkLaatste > 0 Then
                            For i = 1 To WlkLaatste
                                If Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 11, 1) = "J" Or
                                                    Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 12, 1) = "J" Or
                                                    Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 13, 1) = "J" Or
                                                    Mid(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 14, 1) = "J" Then
                                    DagenLoon += Val(Wlk(2, i))
                                    j = i
                                    Exit For
                                End If
                            Next i
                        End If
                        Fase = 148
                        Fase = 149
                        If Val(GLD.Text) <> 0 Then
                            If DagenLoon <> 0 Then
                                ' Once a previous adjustment was accepted, the amount is scaled by
                                ' the new/old ratio. For example, going from 20 to 18 days on
                                ' 2000.00 gives 18/20 × 2000 = 1800.00.
                                If SalAanpasWyzDag And DagenGotFocus <> 0 Then
                                    DagenLoon = Val(GLD.Text) / DagenGotFocus * DagenLoon
                                    DagenLoon = AfrondXDec(DagenLoon, 2)
                                Else
                                    '               salaris delen door aantal loonDagen gezet
                                    If Val(Emp(90)) = 0 Then
                                        ' WG(43) is padded with spaces so Mid always returns a
                                        ' character even for short text. The fourth character
                                        ' selects the annual divisor: 261, AP(7) or 260, with any
                                        ' other value falling back to loonDagen.
                                        If Mid(WG(43) & "    ", 4, 1) = "0" Then
                                            DagenLoon = DagenLoon * 12 / 261 * 5
                                        ElseIf Mid(WG(43) & "    ", 4, 1) = "1" Then
                                            DagenLoon = DagenLoon * 12 / AP(7) * 5
                                        ElseIf Mid(WG(43) & "    ", 4, 1) = "2" Then
                                            DagenLoon = DagenLoon * 12 / 260 * 5
                                        Else
                                            DagenLoon = DagenLoon / loonDagen * Val(Emp(92))
                                        End If
                                    ElseIf Val(Emp(90)) = 2 Then
                                        DagenLoon = DagenLoon / loonDagen * Val(Emp(92))
                                    ElseIf Val(Emp(90)) = 3 Then
                                        ' The amount is multiplied by 4 in the divisor choice
                                        ' and then scaled to a week amount.
                                        If Mid(WG(43) & "    ", 4, 1) = "0" Then
                                            ' The same divisor choice as the Emp(90) = 0 branch,
                                            ' but the amount is multiplied by 4 instead of 12.
                                            DagenLoon = DagenLoon * 4 / 261 * 5
                                        ElseIf Mid(WG(43) & "    ", 4, 1) = "1" Then
                                            DagenLoon = DagenLoon * 4 / AP(7) * 5
                                        ElseIf Mid(WG(43) & "    ", 4, 1) = "2" Then
                                            DagenLoon = DagenLoon * 4 / 260 * 5
                                        Else
                                            DagenLoon = DagenLoon / loonDagen * Val(Emp(92))
                                        End If
                                    ElseIf Val(Emp(90)) = 4 Then
                                        'NvT deze regel
                                    End If
                                    Fase = 151
                                    ' An Emp(92) of 0 forces the result to 0 instead of dividing
                                    ' by zero.
                                    If Val(Emp(92)) = 0 Then
                                        DagenLoon = 0
                                    Else
                                        DagenLoon = DagenLoon / Val(Emp(92)) * Val(GLD.Text)
                                        DagenLoon = AfrondXDec(DagenLoon, 2)
                                    End If
                                End If

                                Oude = ""
                                Fase = 153
                                ' When BoekWyz2 is set, no question is asked and the computed
                                ' DagenLoon is simply discarded.
                                If Not BoekWyz2 Then
                                    Oude += "Wilt u het salaris (en de uren) naar verhouding aanpassen?"
                                    Oude += Environment.NewLine
                                    Oude += "Bij Werkgever tab Diversen kunt u instellen hoe u de verhouding wilt berekenen."
                                    MessKop = "Loondagen gewijzigd"
                                    MessBody = Oude
                                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                    Fase = 157
                                    If Antw = DialogResult.Yes Then
                                        ' On Yes the new amount goes into line j. DagenLoon is
                                        ' then reused for the current hours, which are scaled by
                                        ' new/old days; for example, 160 hours going from 20 to 18
                                        ' days gives 144.
                                        Wlk(2, j) = DoubleToString(DagenLoon)
                                        DagenLoon = Val(Guren.Text)
                                        'nieuwe aantal uren in dagloon wordt aantalgewerkteuren * verhouding nieuwe aantal loondagen/oude
                                        If DagenGotFocus <> 0 Then
                                            UrenVanGuren = Math.Round(Val(GLD.Text) / DagenGotFocus * DagenLoon, 2)
                                            Guren.AddValue(UrenVanGuren)
                                        End If
                                        ' The hour snapshots are reset to the adjusted hours
                                        ' before the grid refresh. SalAanpasWyzDag stores the
                                        ' answer, so the next change uses the plain ratio above.
                                        AantalUrenGotFocus = Val(Guren.Text)
                                        UrenGotFocus = Val(Guren.Text)
                                        OudeUren = Val(Guren.Text)
                                        FlexGridVul()
                                        SalAanpasWyzDag = True
                                    Else
                                        SalAanpasWyzDag = False
                                    End If
                                    Try
                                        Me.BringToFront()
                                    Catch exce As Exception
                                    End Try
                                End If
                            End If
                        Else
                            '                salaris op 0 zetten
                            Fase = 161
                            ' Reached when the count is 0. Yes removes line j, if one was found,
                            ' by shifting every later entry down one slot, then decrements
                            ' WlkLaatste with a floor of 0. StatusVan "loonnul" makes the table
                            ' question below skip. The hours field becomes "0" whatever the
                            ' answer.
                            If WlkLaatste > 0 Then
                                MessKop = "U heeft het aantal loondagen op 0 gezet"
                                MessBody = "Wilt u het salaris ook nulstellen?"
                                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                If Antw = DialogResult.Yes Then
                                    If j > 0 Then
                                        For i = j To WlkLaatste + 1
                                            Wlk(1, i) = Wlk(1, i + 1)
                                            Wlk(2, i) = Wlk(2, i + 1)
                                            Wlk(3, i) = Wlk(3, i + 1)
                                            Wlk(4, i) = Wlk(4, i + 1)
                                            Wlk(0, i) = Wlk(0, i + 1)
                                        Next i
                                        WlkLaatste -= 1
                                        If WlkLaatste < 0 Then WlkLaatste = 0
                                    End If
                                    StatusVan = "loonnul"
                                    FlexGridVul()
                                End If
                                Guren.Text = "0"
                                Try
                                    Me.BringToFront()
                                Catch exce As Exception
                                End Try
                            End If
                        End If
                    End If
                End If

                Fase = 171
                Dim DitIsGeenUurloner As Boolean = False
                ' DitIsGeenUurloner becomes true only when none of these four flags is 1,
                ' invloedVerzekeringsPlicht is not 4, and Emp(92) is neither 5 nor 0.
                If Not (Val(Emp(72)) = 1 Or       'en uurloner
                    Val(Emp(76)) = 1 Or          'herleid_in  roosterverandering
                    Val(Emp(78)) = 1 Or          'herleid_bij  roosterverandering
                    Val(Emp(79)) = 1) Then       'herleid_bij  uitleen roosterverandering
                    If sociaalInformatie.invloedVerzekeringsPlicht <> 4 Then
                        If Val(Emp(92)) <> 5 And
                                        Val(Emp(92)) <> 0 Then
                            DitIsGeenUurloner = True  'geen vast uurloon
                        End If
                    End If
                End If
                Fase = 181
                If Not TabelChange AndAlso    '(anders verdwijnt weer de wijziging, wijziging niet doorvoeren)
                                Not Val(Emp(72)) = 7 Then   'geen VAA
                    If StatusVan = "loonnul" Then
                        Oude = ""
                    ElseIf DitIsGeenUurloner Then
                        'geen vast uurloon
                    Else
                        Fase = 183
                        ' The day-table question needs a nonzero changed count, Emp(90) other than
                        ' 4 and Emp(77) other than 1.
                        If Not loonDagen = Val(GLD.Text) And
                                        Not Val(GLD.Text) = 0 AndAlso
                                        Val(Emp(90)) <> 4 AndAlso
                                        Val(Emp(77)) <> 1 Then
                            Fase = 187
                            TabelChange = False
                            ' TabelVraagGesteld makes StelDeDagtabelVraag run at most once while
                            ' the flag stays set, and nothing in this handler clears it.
                            ' TabelChange is cleared first and becomes true only when that
                            ' question returns true.
                            If Not TabelVraagGesteld Then
                                If StelDeDagtabelVraag() Then
                                    TabelChange = True
                                End If
                                TabelVraagGesteld = True
                            End If
                            Try
                                Me.BringToFront()
                            Catch exce As Exception

                            End Try
                        End If
                    End If
                End If
            End If
            ' Always stores the entered count, so the next LostFocus compares against it. A count
            ' above 1 on a "Dag" period forces TabelChange regardless of the branches above.
            loonDagen = Val(GLD.Text)
            If loonDagen > 1 And lblTijdvak.Text = "Dag" Then
                TabelChange = True
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - GLD_Lostfocus"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Each keypress only writes the marker "VanGurenKeyPress" into the shared Oude and leaves the
    ''' key untouched.
    ''' </summary>
    Private Sub Guren_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Guren.KeyPress
        Try
            Oude = "VanGurenKeyPress"

        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - Guren_keypress"
            ErPres()
        End Try
    End Sub
End Class
