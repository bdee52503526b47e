' Event handlers for the advanced settings form of one deduction, selected by InhNr. Tab clicks
' put Dutch help text into label1. List, search and restore handlers write the chosen settings
' into WG at a base index plus InhNr * 30, so each InhNr has its own block of 30 slots. One button
' switches the deduction off in every employee record, and the field handlers select text on entry
' or reset percentages when a date does not parse. Handlers set Fase as they go, and on an
' exception they name themselves in ErModule and call ErPres. Oude is shared scratch text.
Imports SelnoDor.GeneralFunctions

Partial Public Class frmAdvanced
    Inherits System.Windows.Forms.Form

    Private Sub ChkPtOU_CheckedChanged(sender As Object, e As EventArgs) Handles ChkPtOU.CheckedChanged
        Try
            Fase = 0 : ErBNaam = ""
            ' While Oude holds the marker "vanstart" the handler does nothing further, so setting
            ' the check box during start-up has no effect here.
            If Oude = "vanstart" Then Exit Sub
            Dim hoi As Boolean = VanStart
        Catch ex As Exception
            ErModule = "WgMut - frmAdvanced - ChkPTOU_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Try
            Fase = 0 : ErBNaam = ""
            ' Both statements after Then belong to the single-line If: frmWgMut is shown again and
            ' VanAdv set only when MagUnload is true after the close.
            Me.Close()
            If MagUnload Then VanAdv = True : frmWgMut.Show()
        Catch ex As Exception
            ErModule = "WgMut - frmAdvanced - CmdExit_Click"
            ErPres()
        End Try
    End Sub

    Private Sub TabBehoort_Click(sender As Object, e As EventArgs) Handles TabBehoort.Click
        Try
            Fase = 0 : ErBNaam = ""
            ' The help text is built in the shared Oude and cleared after use, so no text is left
            ' there for ChkPtOU_CheckedChanged to compare against "vanstart".
            Oude = "Net zoals bij loonkodes behoort ook elke inhouding zelf weer tot een of meerdere grondslagen. "
            Oude &= "Zo behoort een inhouding vrijwel altijd tot het netto loon en een pensioenpremie altijd tot het heffingsloon (aftrekpost)."
            Oude &= vbCr & "Deze instellingen zijn bij standaard branches goed ingesteld."
            label1.Text = Oude
            Oude = ""
        Catch ex As Exception
            ErModule = "WgMut - frmAdvanced - TabBehoort_Click"
            ErPres()
        End Try
    End Sub

    Private Sub TabKoppel_Click(sender As Object, e As EventArgs) Handles TabKoppel.Click
        Try
            Fase = 0 : ErBNaam = ""
            ' Same pattern as TabBehoort_Click: the text is built in Oude, shown in label1, and
            ' Oude is emptied again afterwards.
            Oude = "Elke inhouding kan gekoppeld worden aan een fonds uit de fondsenlijst. "
            Oude &= vbCr & "Renvofen levert u regelmatig en minimaal jaarlijks een nieuwe fondsenlijst met daarin "
            Oude &= "de meest actuele inhoudingspercentage die bij die inhouding horen. "
            Oude &= "Als u deze koppeling in stand houdt dan hoeft u die percentages niet zelf te wijzigen. "
            Oude &= vbCr & "U print een lijst met fondsen via het Jaarblok."
            label1.Text = Oude
            Oude = ""
        Catch ex As Exception
            ErModule = "WgMut - frmAdvanced - TabKoppel_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Help text for the TabProcent page, reached only through sstab1_click. It explains the
    ''' percentage/nominal choice and the start-date rows that the MebPrDD2/MebPrDd3 handlers
    ''' validate.
    ''' </summary>
    Private Sub VulKopTabProcent()
        Try
            Fase = 0 : ErBNaam = ""
            Oude = "Bepaal eerst of hier sprake is van een inhouding van een percentage of een nominaal bedrag (wat dan dus voor alle werknemers hetzelde is). "
            Oude &= "Rechts bepaalt u de rekenmethode: Periode (kijkt alleen naar deze periode) of Cumulatief (herrekent vanaf 1 januari)."
            Oude &= vbCr & "U geeft onderin naast 01/01 de percentages voor WG en WN in. Als deze percentages in de loop van het jaar wijzigen dan vult u de gewijzigde percentages "
            Oude &= "een regel lager in. En natuurlijk de datum van ingang. "
            label1.Text = Oude
            Oude = ""
        Catch ex As Exception
            ErModule = "WgMut - frmAdvanced - VulKopTabProcent"
            ErPres()
        End Try
    End Sub

    Private Sub sstab1_click(sender As Object, e As EventArgs) Handles SStab1.Click
        ' This local Antw shadows the Antw that LstBP_Click and CmdAlleEmpsUit_Click compare with
        ' a DialogResult. If no tab name matches, it stays empty, which clears label1.
        Dim Antw As String = ""
        Try
            Fase = 0 : ErBNaam = ""
            Oude = ""
            ' TabProcent gets its text from VulKopTabProcent and leaves early, so the shared
            ' assignment to label1 at the end is skipped for that tab.
            If SStab1.SelectedTab.Name = "TabProcent" Then VulKopTabProcent() : Exit Sub
            If SStab1.SelectedTab.Name = "TabGrondslag" Then
                Antw = "LogiSal kent twee rekensystemen die binnen 1 administratie samen gebruikt kunnen worden." & Environment.NewLine &
                    "De meeste pensioenfondsen willen dat gerekend wordt over het op 1 januari Vast Overeengekomen Loon. Dat activeert u bij systeem 1. " &
                    Environment.NewLine &
                    "Vervolgens moet u dan per werknemer op de tab LOON E.D. het Vast Overeengekomen Loon berekenen/opgeven." &
                    Environment.NewLine &
                    "Als systeem 1 niet aan staat (of u vult bij Werknemer tab LoonED geen Vast Overeengekomen Loon in) dan wordt systeem 2 toegepast."
            ElseIf SStab1.SelectedTab.Name = "TabJournaal" Then
                Antw = "Een inhouding valt meestal uiteen in een werkgeversdeel en een werknemersdeel." &
                    Environment.NewLine &
                    "De journaalpost die daaruit volgt is derhalve KOSTEN aan TE BETALEN en voor het werknemersdeel NETTO aan TE BETALEN. " &
                    Environment.NewLine &
                    "Onderstaand kunt u de grootboekrekeningen voor deze journaalpost selecteren." &
                    Environment.NewLine &
                    "Voor het grootboek zelf gaat u naar Bestand > Openen > Grootboek."
            ElseIf SStab1.SelectedTab.Name = "TabBehoort" Then
                Antw = "Net zoals bij loonkodes behoort ook elke inhouding zelf weer tot een of meerdere grondslagen." &
                    Environment.NewLine &
                    "Zo behoort een inhouding-werknemersdeel vrijwel altijd tot het netto loon en een pensioenpremie altijd tot het LH-Loon en het SVW-Loon." &
                    Environment.NewLine &
                    "Standaard staat alles goed ingesteld."
            ElseIf SStab1.SelectedTab.Name = "TabParttime" Then
                Antw = "In de meeste pensioensystemen is een parttimer premie verschuldigd in verhouding tot een voltijd werknemer." &
                    Environment.NewLine &
                    "Dat betekent dat het salaris wordt omgerekend tot voltijd, dan wordt de franchise afgetrokken en de premie berekend." &
                    Environment.NewLine &
                    "Daarna de premie weer wordt omgerekend tot parttime." &
                    Environment.NewLine &
                    "U kunt hieronder opteren voor deze manier van berekenen. Instellingen uit onze fondsenlijst prevaleren."
            ElseIf SStab1.SelectedTab.Name = "TabKoppel" Then
                Antw = "Elke inhouding kan gekoppeld worden aan een fonds uit de fondsenlijst." &
                    Environment.NewLine &
                    "Renvofen levert u regelmatig en minimaal jaarlijks een nieuwe fondsenlijst met daarin de meest actuele inhoudingspercentage die bij die inhouding horen." &
                    Environment.NewLine &
                    "Als u deze koppeling in stand houdt dan hoeft u die percentages niet zelf te wijzigen." &
                    Environment.NewLine &
                    "U print een lijst met fondsen via het Jaarblok."
            ElseIf SStab1.SelectedTab.Name = "TabFranMax" Then
                Antw = "Het maximum loon en de franchise kunt u opgeven in een bedrag per jaar/tijdvak/dag. Franchise kan ook per uur. Dit wordt meestal door het pensioenfonds bepaald." &
                    Environment.NewLine &
                    "Zie ook de tab Parttime"
            ElseIf SStab1.SelectedTab.Name = "TabLeeftijd" Then
                Antw = "Sommige inhoudingen (denk aan pensioen) zijn leeftijd-gebonden. Dan kunt u dat hieronder ingeven." &
                    Environment.NewLine &
                    "Stel dat de pensioenregeling geldt vanaf 25 jaar. Dan willen sommige pensioenfondsen dat gehuwden jonger dan 25 toch deelnemen (ivm het weduwendeel)." &
                    Environment.NewLine &
                    "U kunt dat hieronder instellen." &
                    Environment.NewLine &
                    "Ook kunt u geboortejaar-grenzen instellen. 1950 is bij sommige pensioenfondsen een belangrijke grens."
            End If
            ' Runs for every tab except TabProcent. An unmatched tab name blanks the label.
            label1.Text = Antw

        Catch ex As Exception
            ErModule = "WgMut - frmAdvanced - SSTab1_Click"
            ErPres()
        End Try
    End Sub

    Private Sub LstLVP_LostFocus(sender As Object, e As EventArgs) Handles LstLVP.LostFocus
        Try
            Fase = 0 : ErBNaam = ""
            ' A list position maps directly to the row of LvpZien with the same index, and column
            ' 0 of that row is stored. With no selection (-1) the stored value is left unchanged.
            ' Example: InhNr = 2 and position 7 writes LvpZien(7, 0) into WG(133).
            If LstLVP.SelectedIndex >= 0 Then WG(73 + InhNr * 30) = LvpZien(LstLVP.SelectedIndex, 0)
        Catch ex As Exception
            ErModule = "WgMut - frmAdvanced - LstLvp-LostFocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation before changing the percentage/nominal kind. Yes stores the code for
    ''' the new position. No restores the position from the stored code, and that change again runs
    ''' TabProcentVisibles through SelectedIndexChanged.
    ''' </summary>
    Private Sub LstBP_Click(sender As Object, e As EventArgs) Handles LstBP.Click
        Try
            MessKop = "Belangrijke wijziging"
            MessBody = "U wijzigt een belangrijke instelling: Percentage of Nominaal bedrag. Weet u het zeker?"
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = Windows.Forms.DialogResult.Yes Then
                ' Fase 4 covers both branches, so an error report cannot tell them apart.
                Fase = 4
                ' Positions 1 to 5 map to BK, BD, BU1, BU2 and BJ, and everything else, position 0
                ' included, to P. Example: InhNr = 1 and position 2 stores "BD" in WG(87).
                If LstBP.SelectedIndex = 1 Then
                    WG(57 + InhNr * 30) = "BK"
                ElseIf LstBP.SelectedIndex = 2 Then
                    WG(57 + InhNr * 30) = "BD"
                ElseIf LstBP.SelectedIndex = 3 Then
                    WG(57 + InhNr * 30) = "BU1"
                ElseIf LstBP.SelectedIndex = 4 Then
                    WG(57 + InhNr * 30) = "BU2"
                ElseIf LstBP.SelectedIndex = 5 Then
                    WG(57 + InhNr * 30) = "BJ"
                Else
                    WG(57 + InhNr * 30) = "P"
                End If
            Else
                Fase = 4
                ' Reverse of the mapping above. A stored code outside the five nominal codes, P
                ' included, selects position 0.
                If WG(57 + InhNr * 30) = "BK" Then
                    LstBP.SelectedIndex = 1
                ElseIf WG(57 + InhNr * 30) = "BD" Then
                    LstBP.SelectedIndex = 2
                ElseIf WG(57 + InhNr * 30) = "BU1" Then
                    LstBP.SelectedIndex = 3
                ElseIf WG(57 + InhNr * 30) = "BU2" Then
                    LstBP.SelectedIndex = 4
                ElseIf WG(57 + InhNr * 30) = "BJ" Then
                    LstBP.SelectedIndex = 5
                Else
                    LstBP.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            ErModule = "WgMut - frmAdvanced - LstBP-Click"
            ErPres()
        End Try
    End Sub

    Private Sub LstBP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstBP.SelectedIndexChanged
        Try
            TabProcentVisibles()
        Catch ex As Exception
            ErModule = "WgMut - frmAdvanced - LstBP-SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Position 0 of LstBP shows the rate method and percentage frames and hides the amount fields.
    ''' Any other position, including no selection (-1), does the opposite. FraProcent is left as it
    ''' is while isFormLoading is true.
    ''' </summary>
    Public Sub TabProcentVisibles()
        Try
            Fase = 0 : ErBNaam = ""
            If LstBP.SelectedIndex = 0 Then
                FraRM.Visible = True : If Not isFormLoading Then FraProcent.Visible = True
                lblInhBedragWg.Visible = False : lblInhBedragEmp.Visible = False
                GInhBedragEmp.Visible = False : GInhBedragWg.Visible = False

            Else
                FraRM.Visible = False : FraProcent.Visible = False
                lblInhBedragWg.Visible = True : lblInhBedragEmp.Visible = True
                GInhBedragWg.Visible = True : GInhBedragEmp.Visible = True
            End If
        Catch ex As Exception
            ErModule = "WgMut - frmAdvanced - Sub TabProcentVisibles"
            ErPres()
        End Try
    End Sub

    Private Sub MebPrDD2_Enter(sender As Object, e As EventArgs) Handles MebPrDD2.Enter
        Try
            Fase = 0 : ErBNaam = ""
            ' SelectAll is queued with BeginInvoke so it runs after focus handling has finished; a
            ' mouse click that gives focus would otherwise reset the caret and undo the selection.
            BeginInvoke(New Action(Sub()
                                       MebPrDD2.SelectAll()
                                   End Sub))
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub MebPrDd3_Enter(sender As Object, e As EventArgs) Handles MebPrDd3.Enter
        Try
            Fase = 0 : ErBNaam = ""
            BeginInvoke(New Action(Sub()
                                       MebPrDd3.SelectAll()
                                   End Sub))
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub txtPensAangNr_Enter(sender As Object, e As EventArgs) Handles txtPensAangNr.Enter
        Try
            Fase = 0 : ErBNaam = ""
            BeginInvoke(New Action(Sub()
                                       txtPensAangNr.SelectAll()
                                   End Sub))
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub txtInhNaam_Enter(sender As Object, e As EventArgs) Handles txtInhNaam.Enter
        Try
            Fase = 0 : ErBNaam = ""
            BeginInvoke(New Action(Sub()
                                       txtInhNaam.SelectAll()
                                   End Sub))
        Catch
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Switches the current deduction off for every employee after an OK/Cancel warning. Each
    ''' record is read, position InhNr of the flag strings Emp(94) and Emp(95) is set to "0", and
    ''' the record is written back.
    ''' </summary>
    Private Sub CmdAlleEmpsUit_Click(sender As Object, e As EventArgs) Handles CmdAlleEmpsUit.Click
        Try
            Fase = 0 : ErBNaam = ""
            MessKop = "Inhouding uit"
            MessBody = "Deze actie zet deze inhouding uit bij alle werknemers. Zorg dat u een kopie heeft."
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            If Antw = Windows.Forms.DialogResult.OK Then
                Dim Loper As Integer
                ' Higher Fase values mark later steps, so the value at the moment of an error
                ' shows how far the loop had got.
                Fase = 12 : Oude = WgNr : LeesEmpDex()
                Fase = 18
                For Loper = 1 To EmpLaatste
                    ' The employee number is the first four characters of each index entry. The
                    ' button caption shows it as progress while the loop runs.
                    Fase = 20 : EmpNr = Strings.Left(EmpDex(Loper), 4)
                    CmdAlleEmpsUit.Text = EmpNr
                    Fase = 24 : LeesEmpStam()
                    Fase = 30
                    ' Both branches replace the single character at index InhNr and keep the rest.
                    ' Example: Emp(94) = "1111" and InhNr = 2 gives "11" & "0" & "1" = "1101".
                    If InhNr = 0 Then
                        Fase = 31
                        Emp(94) = "0" & Emp(94).Substring(1, Emp(94).Length - 1)
                        Emp(95) = "0" & Emp(95).Substring(1, Emp(95).Length - 1)
                    Else
                        Fase = 33
                        ' A flag string shorter than InhNr + 1 makes Substring throw. The loop
                        ' then stops at that employee, and records already written keep their
                        ' change.
                        Emp(94) = Emp(94).Substring(0, InhNr) & "0" & Emp(94).Substring(InhNr + 1, Emp(94).Length - (InhNr + 1))
                        Emp(95) = Emp(95).Substring(0, InhNr) & "0" & Emp(95).Substring(InhNr + 1, Emp(95).Length - (InhNr + 1))
                    End If
                    Fase = 40 : SchrijfEmpStam()
                Next Loper
                CmdAlleEmpsUit.Text = "Werknemers uitzetten"
                MessageBox.Show("Deze inhouding is bij alle werknemers uitgezet", "Inhoudingen")
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - cmdAlleEmpsUit_Click"
            ErPres()
        End Try
    End Sub

    Private Sub MebPrDD2_LostFocus(sender As Object, e As EventArgs) Handles MebPrDD2.LostFocus
        Try
            ' The field holds only day and month; ditJaar is appended before IsDatum checks it. If
            ' the result is not a valid date, an empty field included, both WG and WN percentages
            ' for that row are reset to "0.0000".
            If IsDatum(MebPrDD2.Text & "-" & ditJaar.ToString) Then
            Else
                GPrWg2.Text = "0.0000" : GPrEmp2.Text = "0.0000"
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - MebPrDD2_LostFocus"
            ErPres()
        End Try
    End Sub

    Private Sub MebPrDd3_LostFocus(sender As Object, e As EventArgs) Handles MebPrDd3.LostFocus
        Try
            ' Same check as MebPrDD2_LostFocus for the third percentage row: an invalid day-month
            ' resets GPrWg3 and GPrEmp3 to zero.
            If IsDatum(MebPrDd3.Text & "-" & ditJaar.ToString) Then
            Else
                GPrWg3.Text = "0.0000" : GPrEmp3.Text = "0.0000"
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - MebPrDD3_LostFocus"
            ErPres()
        End Try
    End Sub

    Private Sub GUitzCN_LostFocus(sender As Object, e As EventArgs) Handles GUitzCN.LostFocus
        Try
            ' Val reads leading digits, so "2x" passes as 2, and empty text reads as 0 and gets
            ' the warning. The field value itself is not changed; the message is only a notice.
            If Val(GUitzCN.Text) = 1 Or Val(GUitzCN.Text) = 2 Then Exit Sub
            MessageBox.Show("De waarde van Contractnummer Uitzend is altijd 1 of 2", "Contractnummer Uitzend", MessageBoxButtons.OK)
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - GUitzCN_LostFocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Position 1 is refused. The position is then reset from the code stored in WG slot 52 + InhNr
    ''' * 30, compared as exact strings including the asterisk.
    ''' </summary>
    Private Sub LstWnsSrt_Click(sender As Object, e As EventArgs) Handles LstWnsSrt.Click
        Try
            If LstWnsSrt.SelectedIndex = 1 Then
                MessageBox.Show("Niet meer beschikbaar", "Geweigerde input")
                ' For WNSWA* and for any code not listed, the list stays at position 1.
                If WG(52 + InhNr * 30) = "WNSWA*" Then
                ElseIf WG(52 + InhNr * 30) = "WNSWE*" Then
                    LstWnsSrt.SelectedIndex = 0
                ElseIf WG(52 + InhNr * 30) = "WNSWAOBASIS*" Then
                    LstWnsSrt.SelectedIndex = 2
                ElseIf WG(52 + InhNr * 30) = "WNSWHK*" Then
                    LstWnsSrt.SelectedIndex = 3
                ElseIf WG(52 + InhNr * 30) = "WNSZVW*" Then
                    LstWnsSrt.SelectedIndex = 4
                ElseIf WG(52 + InhNr * 30) = "WNSZVWV*" Then
                    LstWnsSrt.SelectedIndex = 5
                ElseIf WG(52 + InhNr * 30) = "WNSUFO*" Then
                    LstWnsSrt.SelectedIndex = 6
                End If
            End If
        Catch ex As Exception
            ErModule = "WG - FrmWgMut - LstWnsSrt_Click"
            ErPres()
        End Try
    End Sub

    Private Sub btnZoek_Click(sender As Object, e As EventArgs) Handles btnZoek.Click
        Try
            ' Terms shorter than four characters after trimming are refused before any search.
            If txtZoekn.Text.Trim.Length < 4 Then
                MessageBox.Show("Voer een zoekterm in van tenminste 4 posities.", "Zoeken naar fonds")
                Exit Sub
            End If
            Dim zoeks As String = txtZoekn.Text.Trim.ToUpper
            Dim uitr As Integer = LstLVP.SelectedIndex
            Dim gev As Boolean = False
            ' Case-insensitive substring search in column 1, starting just after the current
            ' position and wrapping round. Example: position 10 and LvpLaatste 50 checks rows 11
            ' to 50, then 1 to 10, so repeated clicks step through the matches.
            For loper As Integer = uitr + 1 To LvpLaatste
                If LvpZien(loper, 1).ToUpper.IndexOf(zoeks) >= 0 Then LstLVP.SelectedIndex = loper : gev = True : Exit For
            Next
            If Not gev Then
                ' With no selection, uitr is -1: the first pass already covered rows 0 to
                ' LvpLaatste, and this loop runs zero times.
                For loper As Integer = 1 To uitr
                    If LvpZien(loper, 1).ToUpper.IndexOf(zoeks) >= 0 Then LstLVP.SelectedIndex = loper : gev = True : Exit For
                Next
            End If
            If Not gev Then
                MessageBox.Show("Niet gevonden")
            Else
                ' A match is stored at once, the same way as in LstLVP_LostFocus, without waiting
                ' for the list to lose focus.
                WG(73 + (InhNr * 30)) = LvpZien(LstLVP.SelectedIndex, 0)
            End If
        Catch ex As Exception
            ErModule = "WG - FrmWgMut - btnZoek_Click"
            ErPres()
        End Try
    End Sub

    Private Sub btnHerstel_Click(sender As Object, e As EventArgs) Handles btnHerstel.Click
        Try
            ' Goes back to the position held in OnthouKoppel and writes that row's column 0 into
            ' the same WG slot, undoing search or list changes to the fund link.
            LstLVP.SelectedIndex = OnthouKoppel
            WG(73 + (InhNr * 30)) = LvpZien(LstLVP.SelectedIndex, 0)
        Catch ex As Exception
            ErModule = "WG - FrmWgMut - btnHerstel_Click"
            ErPres()
        End Try
    End Sub

End Class
