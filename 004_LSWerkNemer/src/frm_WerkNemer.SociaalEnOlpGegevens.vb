' Pre-save checks, data gathering and small event handlers for the employee form. The check
' functions compare the shared arrays Emp, WG, Wlk and LK with the form's controls and return
' False when saving should stop. In CheckStagiair the check can also correct Emp(94) and Emp(95)
' directly. The Get…Gegevens routines copy control choices into sociaalInformatie and
' olpInformatie, and the index helpers look up combo and list entries by code. Each routine resets
' Fase/ErBnaam on entry where it uses them; on an exception it sets ErModule and calls ErPres,
' except in BouwCaoActies when Fase is 711.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Math
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports LS_WerkNemer.LogiSalDataClasses
Imports LS_WerkNemer.LogiSalCustomControls
Imports Newtonsoft.Json
Imports System.Net.Http
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_WerkNemer

    ''' <summary>
    ''' Returns True when saving may continue. It returns False only when the user chooses to
    ''' correct a negative company-car amount, and then switches to the wage tab. It also returns
    ''' False after any exception.
    ''' </summary>
    Private Function CheckAutoZaakNegatief() As Boolean
        ' knip 20-04-21
        Try
            Fase = 0 : ErBnaam = ""
            Dim Wso As Integer, W As Integer = 0
            For Wso = 1 To WlkLaatste
                ' The wage code in Wlk(1,Wso) minus 100 is the LK column, e.g. "105" → LK(4,5).
                ' The entry counts as the company car when character 28 (index 27) of that text is
                ' "A". Only the first such entry is used; a text shorter than 28 characters throws
                ' and ends in the Catch.
                If LK(4, ConvertToInt32(Wlk(1, Wso)) - 100).Substring(27, 1) = "A" Then W = Wso : Exit For
            Next
            ' W stays 0 when no company-car line exists, so nothing is asked and the result is
            ' True.
            If W > 0 Then
                If ConvertToDouble(Wlk(2, W)) < 0 Then
                    If MessageBox.Show("Auto van de zaak heeft vrijwel altijd een POSITIEF bedrag want het is een bijtelpost." _
                                       & Environment.NewLine & "U heeft een negatief bedrag. " & Environment.NewLine _
                                       & "Wilt u het bedrag aanpassen?", applicationTitle, MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        tbc_WerkNemer.SelectedTab = tpg_LoonED
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - CheckAutoZaakNegatief" : ErPres() : Return False
        End Try

    End Function

    ''' <summary>
    ''' Every path except the Catch returns True, whether or not the user agrees to switch the
    ''' insurances off. The function only warns and optionally corrects Emp(94)/Emp(95) for interns.
    ''' </summary>
    Private Function CheckStagiair() As Boolean
        '20-05-21
        Try
            Fase = 0 : ErBnaam = ""
            ' Emp(40) is lower-cased first, so "Stagiair" in any casing matches.
            If InStr(Emp(40).ToLower, "stagiair") > 0 Then 'aard arbeidsverhouding
                Dim WnHeeftWn As Boolean = False
                ' Runs over every index from 350 to 620, not in steps of 30. For _i = 350 +
                ' 30·(k−1), WG(_i+2) is the insurance code of slot k, the same WG(352…622) entries
                ' ControleerWnVerzekeringen reads. B is then 9 + k, e.g. _i = 350 → WG(352), B =
                ' 10; _i = 620 → WG(622), B = 19.
                For _i = 350 To 620
                    Dim B As Integer = ConvertToInt32((_i - 50) / 30)
                    ' A "1" at position B of Emp(94) marks that slot's insurance as switched on.
                    ' Any one of the four codes switched on is enough to ask.
                    If WG(_i + 2) = "WNSWAOBASIS*" And Emp(94).Substring(B, 1) = "1" Then WnHeeftWn = True : Exit For
                    If WG(_i + 2) = "WNSWHK*" And Emp(94).Substring(B, 1) = "1" Then WnHeeftWn = True : Exit For
                    If WG(_i + 2) = "WNSWE*" And Emp(94).Substring(B, 1) = "1" Then WnHeeftWn = True : Exit For
                    If WG(_i + 2) = "WNSWA*" And Emp(94).Substring(B, 1) = "1" Then WnHeeftWn = True : Exit For
                Next
                If WnHeeftWn Then
                    If MessageBox.Show("Deze werknemer heeft als aard arbeidsverhouding 'stagiair'." & Environment.NewLine _
                                       & "Dit betekent dat de werknemersverzekeringen op de tab 'instellingen' niet aan mogen staan." & Environment.NewLine _
                                       & "Wilt u deze nu uitschakelen?", applicationTitle, MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        ' The same slot-to-position mapping as the detection loop. Each slot
                        ' holding one of the four codes has its flag cleared, whether or not it
                        ' was on.
                        For _i2 = 350 To 620
                            Dim B As Integer = ConvertToInt32((_i2 - 50) / 30)
                            If WG(_i2 + 2) = "WNSWAOBASIS*" Then
                                ' Rebuilds the string with only character B replaced by "0";
                                ' Emp(94) must be at least B+1 characters long.
                                Emp(94) = Emp(94).Substring(0, B) + "0" + Emp(94).Substring(B + 1)
                            ElseIf WG(_i2 + 2) = "WNSWHK*" Then
                                Emp(94) = Emp(94).Substring(0, B) + "0" + Emp(94).Substring(B + 1)
                            ElseIf WG(_i2 + 2) = "WNSWE*" Then
                                Emp(94) = Emp(94).Substring(0, B) + "0" + Emp(94).Substring(B + 1)
                            ElseIf WG(_i2 + 2) = "WNSWA*" Then
                                Emp(94) = Emp(94).Substring(0, B) + "0" + Emp(94).Substring(B + 1)
                            End If
                        Next
                        ' Copies characters 10–19 of Emp(94) into Emp(95) and keeps Emp(95)'s
                        ' first ten and characters 20–29. This needs Emp(94) of at least 20 and
                        ' Emp(95) of at least 30 characters, otherwise Substring throws.
                        Emp(95) = Emp(95).Substring(0, 10) + Emp(94).Substring(10, 10) + Emp(95).Substring(20, 10)
                        Return True
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - CheckStagiair" : ErPres() : Return False
        End Try
    End Function

    ''' <summary>
    ''' An empty box is accepted as is. Any text not exactly matching a list entry is refused: focus
    ''' stays on the box and the text is reset to the Dutch default.
    ''' </summary>
    Private Sub cbo_Woonland_Validating(sender As Object, e As CancelEventArgs) Handles cbo_Woonland.Validating
        Try
            Fase = 0
            ErBnaam = ""
            If cbo_Woonland.Text.Trim.Length = 0 Then Exit Sub
            ' FindStringExact ignores case, so "nl - nederland" is accepted while a partial entry
            ' is not.
            If cbo_Woonland.FindStringExact(cbo_Woonland.Text) = -1 Then
                MessageBox.Show("Geen geldige invoer. Kies een land uit de lijst.", applicationTitle,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
                cbo_Woonland.Text = "NL - Nederland"
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - cbo_Woonland_Validating" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the social-insurance settings from the controls into sociaalInformatie. Most fields
    ''' store the raw SelectedIndex, so an empty selection is stored as -1.
    ''' </summary>
    Private Sub GetSociaalGegevens()
        Try
            '21-05-21
            If currentSector = eSector.sectorAgrarisch Then

                ' Set only for the agricultural sector; in other sectors this field keeps whatever
                ' value it already had.
                sociaalInformatie.codeCollandAgrarisch = cbo_AgrarischCodeColland.SelectedIndex

            End If


            sociaalInformatie.invloedVerzekeringsPlicht = cbo_InvloedVerzekeringsPlicht.SelectedIndex

            ' Maps the list order onto the stored code: index 0 → 2, index 1 → 0, and anything
            ' else, including -1 for no selection, → 1.
            Select Case cboContractDuur.SelectedIndex
                Case 0
                    sociaalInformatie.contractDuur = 2
                Case 1
                    sociaalInformatie.contractDuur = 0
                Case Else
                    sociaalInformatie.contractDuur = 1
            End Select

            sociaalInformatie.codeLagerLoon = cbo_CodeLagerLoon.SelectedIndex

            ' Convert.ToInt32 of a Boolean gives 1 for checked and 0 for unchecked.
            sociaalInformatie.nietMeenemenInSepa = Convert.ToInt32(chk_Clieop03.Checked)

            sociaalInformatie.nietMeenemenOlp = cbo_NietMeenemenOlp.SelectedIndex

            ' Less is always reset to 0 here, regardless of earlier values.
            sociaalInformatie.Less = 0

            ' Inverted mapping: 0 → 2, 1 → 1, 2 → 0. With no selection (-1) SchriftelijkeAO is
            ' left unchanged.
            Select Case cboAoSchr.SelectedIndex
                Case 0
                    sociaalInformatie.SchriftelijkeAO = 2
                Case 1
                    sociaalInformatie.SchriftelijkeAO = 1
                Case 2
                    sociaalInformatie.SchriftelijkeAO = 0
            End Select

            sociaalInformatie.Jaarurennorm = Convert.ToInt32(chkJaarurennorm.Checked)

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - GetSociaalGegevens" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills olpInformatie with sector-specific pension and CAO codes. Codes are taken from the
    ''' start of the selected item text, either up to the first space or the first three characters.
    ''' </summary>
    Private Sub GetOlpGegevens()
        Try
            '24-05-21
            If cboRedenEindeIkv.SelectedIndex >= 0 Then olpInformatie.redenEindeIkvCode = cboRedenEindeIkv.SelectedItem.ToString.Substring(0, cboRedenEindeIkv.SelectedItem.ToString.IndexOf(" "))

            ' The reden-einde code set just above stays at its previous value when nothing is
            ' selected in that box.
            Select Case currentSector
                Case eSector.sectorBouw, eSector.sectorBouwAfbouw, eSector.sectorArchitect

                    ' The CAO code is the text before the first space, e.g. "123 Bouw" → "123". An
                    ' item without a space makes IndexOf return -1, and Substring(0, -1) throws
                    ' into the Catch. With no selection the code becomes Nothing.
                    olpInformatie.caoCode = If(cbo_BouwCao.SelectedIndex >= 0, cbo_BouwCao.SelectedItem.ToString.Substring(0, cbo_BouwCao.SelectedItem.ToString.IndexOf(" ")), Nothing)

                    olpInformatie.beroepenCode = lgs_BouwBeroepsCode.GetalAsFormatted

                    olpInformatie.verbijzonderingIkvCode = If(cbo_BouwVerbijzonderingIkvCode.SelectedIndex >= 0, cbo_BouwVerbijzonderingIkvCode.SelectedItem.ToString.Substring(0, 3), "")

                    ' meetellen is only ever set to True, and only in these three construction
                    ' sectors.
                    olpInformatie.meetellen = True

                    olpInformatie.gemoedsBezwaard = If(cbo_BouwGemoedsBezwaarde.SelectedIndex >= 0, ConvertToBoolean(cbo_BouwGemoedsBezwaarde.SelectedItem.ToString), False)

                    olpInformatie.individueleVrijstelling = If(cbo_BouwIndividueleVrijstelling.SelectedIndex >= 0, ConvertToBoolean(cbo_BouwIndividueleVrijstelling.SelectedItem.ToString), False)

                    ' Stores the list position as the wage-type code, with 0 when nothing is
                    ' chosen.
                    olpInformatie.soortLoonCode = If(cbo_BouwSoortLoon.SelectedIndex >= 0, cbo_BouwSoortLoon.SelectedIndex, 0)

                Case eSector.sectorSchoonmaak
                    olpInformatie.caoCode = If(cbo_SchoonmaakCao.SelectedIndex >= 0, cbo_SchoonmaakCao.SelectedItem.ToString.Substring(0, cbo_SchoonmaakCao.SelectedItem.ToString.IndexOf(" ")), Nothing)

                    olpInformatie.beroepenCode = lgs_SchoonmaakBeroepsCode.GetalAsFormatted

                    ' Both olpCode and verbijzonderingIkvCode are read from the same combo,
                    ' cbo_SchoonmaakOlpCode, so they get the same three-character value.
                    olpInformatie.olpCode = If(cbo_SchoonmaakOlpCode.SelectedIndex >= 0, cbo_SchoonmaakOlpCode.SelectedItem.ToString.Substring(0, 3), "")

                    olpInformatie.verbijzonderingIkvCode = If(cbo_SchoonmaakOlpCode.SelectedIndex >= 0, cbo_SchoonmaakOlpCode.SelectedItem.ToString.Substring(0, 3), "")

                Case eSector.sectorAgrarisch
                    olpInformatie.caoCode = If(cbo_AgrarischCaoCode.SelectedIndex >= 0, cbo_AgrarischCaoCode.SelectedItem.ToString.Substring(0, cbo_AgrarischCaoCode.SelectedItem.ToString.IndexOf(" ")), Nothing)

                Case eSector.sectorDetailHandel
                    olpInformatie.beroepenCode = lgs_DetailHandelBeroepsCode.GetalAsFormatted

                Case eSector.sectorUitzend
                    ' For temp-agency staff the construction fields are used only when the CAO
                    ' text starts with "10" or PensBouw is set. meetellen is not touched on this
                    ' path. A CAO text shorter than two characters throws here.
                    If cbo_Cao.Text.Substring(0, 2) = "10" Or PensBouw Then

                        olpInformatie.caoCode = If(cbo_BouwCao.SelectedIndex >= 0, cbo_BouwCao.SelectedItem.ToString.Substring(0, cbo_BouwCao.SelectedItem.ToString.IndexOf(" ")), Nothing)

                        olpInformatie.beroepenCode = lgs_BouwBeroepsCode.GetalAsFormatted

                        olpInformatie.gemoedsBezwaard = If(cbo_BouwGemoedsBezwaarde.SelectedIndex >= 0, ConvertToBoolean(cbo_BouwGemoedsBezwaarde.SelectedItem.ToString), False)

                        olpInformatie.individueleVrijstelling = If(cbo_BouwIndividueleVrijstelling.SelectedIndex >= 0, ConvertToBoolean(cbo_BouwIndividueleVrijstelling.SelectedItem.ToString), False)

                        olpInformatie.soortLoonCode = If(cbo_BouwSoortLoon.SelectedIndex >= 0, cbo_BouwSoortLoon.SelectedIndex, 0)

                        olpInformatie.verbijzonderingIkvCode = If(cbo_BouwVerbijzonderingIkvCode.SelectedIndex >= 0, cbo_BouwVerbijzonderingIkvCode.SelectedItem.ToString.Substring(0, 3), "")
                    End If

            End Select

            ' Runs after the sector cases, so for SectorID "035" this overwrites any
            ' verbijzonderingIkvCode set above with the construction combo's value.
            If SectorID = "035" Then
                olpInformatie.verbijzonderingIkvCode = If(cbo_BouwVerbijzonderingIkvCode.SelectedIndex >= 0, cbo_BouwVerbijzonderingIkvCode.SelectedItem.ToString.Substring(0, 3), "")
            End If


        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - GetOlpGegevens" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the position of the first item containing code anywhere in its text (not just at the
    ''' start), or -1. An empty code matches the first item, because IndexOf("") is 0. A non-string
    ''' item makes the loop variable cast fail and ends in -1 through the Catch.
    ''' </summary>
    Private Function GetIndex(code As String, myControl As System.Windows.Forms.ListBox) As Integer

        Try
            '24-05-21
            Dim i As Integer

            i = 0
            For Each value As String In myControl.Items

                If value.IndexOf(code) <> -1 Then
                    Return i
                End If

                i += 1
            Next

            Return -1


        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - GetIndex" : ErPres()
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Same lookup as the ListBox overload: substring match and first hit wins, -1 when nothing
    ''' matches.
    ''' </summary>
    Private Function GetIndex(code As String, myControl As System.Windows.Forms.ComboBox) As Integer

        Try
            '24-05-21
            Dim i As Integer

            i = 0
            For Each value As String In myControl.Items

                If value.IndexOf(code) <> -1 Then
                    Return i
                End If

                i += 1
            Next

            Return -1


        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - GetIndex" : ErPres()
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Finds the default amount for the loon code selected first in lst_LoonCodes. Without a
    ''' selection SelectedItems(0) throws and the result is Nothing.
    ''' </summary>
    Private Function GetDefaultBedrag() As String

        Try
            Dim codeLoon As String, bedrag As String, i As Integer

            bedrag = Nothing
            codeLoon = lst_LoonCodes.SelectedItems(0).ToString.Substring(0, 3)

            For i = 0 To 99
                ' Compares as text: LK(1,5) = "5" gives (5 + 100) = "105", which matches a
                ' selected item starting with "105". Only LK columns 0–99 are searched, and when
                ' none match bedrag stays Nothing.
                If codeLoon = (ConvertToInt32(LK(1, i)) + 100).ToString Then
                    bedrag = LK(8, i).Trim
                    Exit For
                End If
            Next

            Return bedrag

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - GetDefaultBedrag" : ErPres()
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Accepted codes are 633–648, 651–681 and 690. VB's And binds tighter than Or, so the
    ''' condition reads as three separate ranges.
    ''' </summary>
    Private Sub lgs_SchoonmaakBeroepsCode_Leave(sender As Object, e As EventArgs) Handles lgs_SchoonmaakBeroepsCode.Leave

        Try
            '24-05-21
            If Not (lgs_SchoonmaakBeroepsCode.GetalAsInteger >= 633 And lgs_SchoonmaakBeroepsCode.GetalAsInteger <= 648 Or
                lgs_SchoonmaakBeroepsCode.GetalAsInteger >= 651 And lgs_SchoonmaakBeroepsCode.GetalAsInteger <= 681 Or
                lgs_SchoonmaakBeroepsCode.GetalAsInteger = 690) Then

                MessageBox.Show("Geen geldige beroepscode. De beroepscodes voor de schoonmaak liggen tussen de 633 en 648 of tussen de 651 en 680.",
                                applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' Clears the invalid code and puts focus back, so the user cannot leave the field
                ' with a bad value still in it.
                lgs_SchoonmaakBeroepsCode.Reset()
                lgs_SchoonmaakBeroepsCode.Focus()
            End If

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - lgs_SchoonmaakBeroepsCode_Leave" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' An empty code gives -1. Otherwise the result is the first item whose first three characters
    ''' equal code. When nothing matches, or on an exception, it returns 0, which selects the first
    ''' entry rather than none.
    ''' </summary>
    Private Function GetIndexIkvCode(code As String) As Integer

        Try
            '23-05-21
            If code = "" Then
                Return -1
            End If

            Dim i As Integer

            i = 0
            For Each value As String In cbo_BouwVerbijzonderingIkvCode.Items

                If value.Substring(0, 3) = code Then
                    Return i
                End If

                i += 1
            Next

            Return 0


        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - GetIkvCode"
            ErPres() : Return 0
        End Try

    End Function

    ''' <summary>
    ''' Blocks switching bank tabs while any of the six account controls reports an invalid IBAN,
    ''' keeping the user on the tab with the error.
    ''' </summary>
    Private Sub tbc_Banken_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles tbc_Banken.Selecting
        Try
            If lgs_Netto1RekNr.ibanFout Or
               lgs_Netto2RekNr.ibanFout Or
               lgs_Netto3RekNr.ibanFout Or
               lgs_ReserveRekNr.ibanFout Or
               lgs_LevensloopRekNr.ibanFout Or
               lgs_BankSpaarRekNr.ibanFout Then

                e.Cancel = True
            End If

        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - tbc_Banken_Selecting" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Matches on the first two characters of each income-code item and returns -1 when none match.
    ''' An item shorter than two characters throws and also ends in -1.
    ''' </summary>
    Private Function SetInkomensCode(code As String) As Integer

        Try
            Dim i As Integer

            i = 0
            For Each value As String In cbo_InkomensCode.Items

                If value.Substring(0, 2) = code Then
                    Return i
                End If

                i += 1
            Next

            Return -1

        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - SetInkomensCode"
            ErPres() : Return -1
        End Try

    End Function

    ''' <summary>
    ''' For each of the ten insurance slots, WG((w·30)+322) is the insurance code and WG((w·30)+321)
    ''' the apply flag. For example, w = 1 reads WG(352) and WG(351), and w = 10 reads WG(622) and
    ''' WG(621). The result is False as soon as a slot with one of the six listed codes and flag "J"
    ''' has its checkbox chk_VerzekeringToepassen(10+w) ticked; otherwise it is True.
    ''' </summary>
    Private Function ControleerWnVerzekeringen() As Boolean

        Try
            Dim verz As String, toepassen As String

            For w = 1 To 10
                verz = WG((w * 30) + 322)
                toepassen = WG((w * 30) + 321)
                If (verz = "WNSWE*" Or verz = "WNSWAO*" Or verz = "WNSUFO*" Or verz = "WNSZW*" Or verz = "WNSAWF*" Or verz = "WNSWA*") And toepassen = "J" Then

                    If w = 1 Then

                        ' GoTo volgende jumps to Next, continuing with the following slot when
                        ' this slot's checkbox is clear.
                        If chk_VerzekeringToepassen11.Checked = False Then GoTo volgende
                        Return False

                    ElseIf w = 2 Then

                        If chk_VerzekeringToepassen12.Checked = False Then GoTo volgende
                        Return False

                    ElseIf w = 3 Then

                        If chk_VerzekeringToepassen13.Checked = False Then GoTo volgende
                        Return False

                    ElseIf w = 4 Then

                        If chk_VerzekeringToepassen14.Checked = False Then GoTo volgende
                        Return False

                    ElseIf w = 5 Then

                        If chk_VerzekeringToepassen15.Checked = False Then GoTo volgende
                        Return False

                    ElseIf w = 6 Then

                        If chk_VerzekeringToepassen16.Checked = False Then GoTo volgende
                        Return False

                    ElseIf w = 7 Then

                        If chk_VerzekeringToepassen17.Checked = False Then GoTo volgende
                        Return False

                    ElseIf w = 8 Then

                        If chk_VerzekeringToepassen18.Checked = False Then GoTo volgende
                        Return False

                    ElseIf w = 9 Then

                        If chk_VerzekeringToepassen19.Checked = False Then GoTo volgende
                        Return False

                    ElseIf w = 10 Then

                        ' Same outcome as the other branches, written as a direct check because
                        ' there is no later slot to jump to.
                        If chk_VerzekeringToepassen20.Checked = True Then Return False

                    End If

                End If

volgende:        Next

            Return True

        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - ControleerWnVerzekeringen"
            ErPres() : Return False
        End Try

    End Function


    ''' <summary>
    ''' Chooses the construction CAO entry from keywords in cbo_Cao's text, checked in this order so
    ''' the first match wins; index 4 is never chosen here. Every branch also adds beroepscode
    ''' "998".
    ''' </summary>
    Private Sub BouwCaoActies()

        Try
            ' 21-03-21
            If cbo_Cao.Text.ToUpper.IndexOf("BOUWNIJVERHEID") <> -1 Then
                cbo_BouwCao.SelectedIndex = 0
                lgs_BouwBeroepsCode.AddValue("998")

            ElseIf cbo_Cao.Text.ToUpper.IndexOf("NATUURSTEEN") <> -1 Then
                cbo_BouwCao.SelectedIndex = 1
                lgs_BouwBeroepsCode.AddValue("998")

            ElseIf cbo_Cao.Text.ToUpper.IndexOf("DAKBEDEKKING") <> -1 Then
                cbo_BouwCao.SelectedIndex = 2
                lgs_BouwBeroepsCode.AddValue("998")

            ElseIf cbo_Cao.Text.ToUpper.IndexOf("MORTEL") <> -1 Then
                cbo_BouwCao.SelectedIndex = 3
                lgs_BouwBeroepsCode.AddValue("998")

            ElseIf cbo_Cao.Text.ToUpper.IndexOf("TIMMER") <> -1 Then
                cbo_BouwCao.SelectedIndex = 5
                lgs_BouwBeroepsCode.AddValue("998")

            Else
                ' Fase 711 marks the fallback branch, so an exception raised here is cleared
                ' silently in the Catch instead of being reported.
                Fase = 711
                cbo_BouwCao.SelectedIndex = 0
                lgs_BouwBeroepsCode.AddValue("998")

            End If

        Catch ex As Exception
            ErModule = "Werknemer - frm_Werknemer - BouwCaoActies"
            ' Only the fallback branch sets Fase to 711. Errors from the keyword branches are
            ' still passed to ErPres.
            If Fase = 711 Then Err.Clear() Else ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick any file, starting from the name stored in WG(38). The chosen file is
    ''' then opened with Process.Start.
    ''' </summary>
    Private Sub Cmd0BestjeWg_Click(sender As Object, e As EventArgs) Handles Cmd0BestjeWg.Click

        Try

            Fase = 0 : ErBnaam = ""
            cd1.Title = "Selecteer bestand"
            cd1.Filter = "Alle bestanden (*.*)|*.*"
            cd1.FilterIndex = 1
            cd1.FileName = Trim(WG(38))
            ' Fase is set to 4 before the dialog, so any error from the dialog or from starting
            ' the file is recorded under that phase.
            Fase = 4
            If cd1.ShowDialog() = Windows.Forms.DialogResult.OK Then Process.Start(cd1.FileName)

        Catch ex As Exception
            ErModule = "JalleToN - FrmEmolu - CmdOBestjeWg_Click" : ErPres()
        End Try

    End Sub

End Class
