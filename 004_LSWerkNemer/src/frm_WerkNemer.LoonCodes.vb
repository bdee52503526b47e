' Handles the pay-related parts of the employee form: printing the stamkaart, validating the
' loonheffingskorting codes and dates, calculating a fixed yearly wage, taking hours and days from
' a rooster, and editing the employee's loon codes. Loon codes live in the shared Wlk array, with
' the code in Wlk(1, i) and the amount in Wlk(2, i), using positions 1 to WlkLaatste.
' VulGridLoonCodes redraws dgv_LoonCodes from that array, so a grid row index plus one is the
' matching Wlk position. The Toevoegen and Wijzigen buttons set looncodeActie, and
' cmd_LoonCodeUitvoeren_Click reads it to decide whether to append or overwrite. Each handler
' clears ErBnaam and Fase first and sets ErModule in its Catch before ErPres, so the last Fase
' value reached is still set when an error is reported.
Imports System.IO
Imports SelnoDor.GeneralFunctions
Imports SelnoDor.GetFileData
Imports SelnoDor.SaveFileData
Imports LS_WerkNemer.WerknemerGeneral
Partial Public Class frm_WerkNemer
    Inherits Form

    ''' <summary>
    ''' Saves the employee (array, file, omschrijving) before collecting the print data, so the
    ''' printout follows what was just stored. If EmployeeChecks fails, it leaves before KnoppenUit,
    ''' so no buttons stay disabled. KnoppenAan runs on both the success path and the Catch path.
    ''' </summary>
    Private Sub cmd_StamKaart_Click(sender As Object, e As EventArgs) Handles cmd_StamKaart.Click
        Dim PrintStamKaartgegevens As StamKaartGegevens
        PrintStamKaartgegevens = New StamKaartGegevens
        Try
            ErBnaam = ""
            Fase = 0
            If EmployeeChecks() = False Then Exit Sub
            KnoppenUit()
            EmployeeToArray()
            EmployeeToFile()
            SaveOmschrijvingToFile()
            ' Each part is trimmed and the whole result is trimmed again, which drops a trailing
            ' space when the voorvoegsel is empty: "Jansen" and "P." give "Jansen P.". An empty
            ' middle part still leaves two spaces between the others.
            PrintStamKaartgegevens.naamWn = (txt_AchterNaam.Text.Trim + " " + txt_VoorLetters.Text.Trim + " " + txt_VoorVoegsel.Text.Trim).Trim
            ' SelectedItem.ToString throws when nothing is selected in this list, or in the later
            ' ones. The Catch then reports the error and re-enables the buttons, and no print
            ' dialog opens.
            PrintStamKaartgegevens.dienstVerband = cbo_AardArbVerh.SelectedItem.ToString
            PrintStamKaartgegevens.invloedVerzekeringsPlicht = cbo_InvloedVerzekeringsPlicht.SelectedItem.ToString
            PrintStamKaartgegevens.caoCode = cbo_Cao.Text
            PrintStamKaartgegevens.codeLagerLoon = cbo_CodeLagerLoon.SelectedItem.ToString
            ' lkv is read from position 80 of Emp, not from a control, and this runs after
            ' EmployeeToArray.
            PrintStamKaartgegevens.lkv = Emp(80)
            PrintStamKaartgegevens.autoVanDeZaak = lst_AutoVanDeZaak.SelectedItem.ToString
            PrintStamKaartgegevens.Jaarurennorm = sociaalInformatie.Jaarurennorm
            PrintStamKaartgegevens.SchriftelijkeAO = sociaalInformatie.SchriftelijkeAO.ToString
            ' Convert.ToInt32 on a Boolean gives 1 when the box is checked and 0 when it is not.
            PrintStamKaartgegevens.Werkgeversbetaling = Convert.ToInt32(chkWgBetaling.Checked)
            Dim nPrintOptie = New frm_PrintWerknemer
            nPrintOptie.PrintOnderdeel = frm_PrintWerknemer.Onderdeel.PrintStamKaartgegevens
            nPrintOptie.PrintGegevens = PrintStamKaartgegevens
            Call nPrintOptie.ShowDialog()
            KnoppenAan()
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_StamKaart_Click"
            ErPres()
            KnoppenAan()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the final line is reached; every early Exit Function leaves the False
    ''' set at the start. When snelEruit is True, the fixable problems (missing first code or date,
    ''' first date before the in-dienst date) are filled in silently instead of asking. Where the
    ''' user gets a choice, Cancel means fill in the default and OK means go to the field and fail.
    ''' Problems with the second and third tijdvak are never auto-fixed.
    ''' </summary>
    Private Function LoonHeffingChecks(snelEruit As Boolean) As Boolean

        Try
            LoonHeffingChecks = False
            ErBnaam = ""
            Fase = 0
            'Eerste inkomensheffingskorting is verplicht altijd in te vullen
            Fase = 8

            ' Index 0 means no code chosen. The default filled in is index 2.
            If lst_LoonHeffingTijdvak1.SelectedIndex = 0 Then
                If snelEruit = True Then
                    lst_LoonHeffingTijdvak1.SelectedIndex = 2
                ElseIf MessageBox.Show("Loonheffingskorting niet (juist) ingevuld!", "Invoercontrole", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                    lst_LoonHeffingTijdvak1.SelectedIndex = 2
                    lgs_LoonHeffingTijdvak1.Text = "01-01"
                    ' From here on, every later optional prompt in this call is auto-filled
                    ' instead of asked. The parameter is ByVal, so the caller's variable does not
                    ' change.
                    snelEruit = True
                Else
                    tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                    tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                    lgs_LoonHeffingTijdvak1.Select()
                    Exit Function
                End If
            Else
                Fase = 10
                ' Only checked when a code is chosen. The date defaults to "01-01", the start of
                ' the year.
                If lgs_LoonHeffingTijdvak1.IsEmpty = True Then
                    If snelEruit = True Then      'Geen keus, nu snel eruit klaarblijkelijk.
                        lgs_LoonHeffingTijdvak1.AddValue("01-01")
                    ElseIf MessageBox.Show("Datum van ingang 1ste heffingskorting is niet ingevuld", "Invoercontrole", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                        lgs_LoonHeffingTijdvak1.AddValue("01-01")
                        snelEruit = True
                    Else
                        tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                        tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                        lgs_LoonHeffingTijdvak1.Select()
                        Exit Function
                    End If
                End If
            End If

            ' datum 2de en 3e inkomensheffingskorting Beide of geen
            If lgs_LoonHeffingTijdvak2.IsEmpty = False And lst_LoonHeffingTijdvak2.SelectedIndex = 0 Then
                ' A second date without a second code. The next check covers the reverse, so the
                ' second tijdvak must have both a date and a code, or neither.
                MessageBox.Show("Vul de 2e loonheffingskorting in of haal de 2e datum weg", "Invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                lst_LoonHeffingTijdvak2.Select()
                Exit Function
            End If
            If lgs_LoonHeffingTijdvak2.IsEmpty = True And lst_LoonHeffingTijdvak2.SelectedIndex <> 0 Then
                MessageBox.Show("Vul de 2e loonheffingskorting in of haal de 2e datum weg", "Invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                lst_LoonHeffingTijdvak2.Select()
                Exit Function
            End If

            Fase = 14
            ' Same both-or-neither rule for the third tijdvak.
            If lgs_LoonHeffingTijdvak3.IsEmpty = False And lst_LoonHeffingTijdvak3.SelectedIndex = 0 Then
                MessageBox.Show("Vul de 3e loonheffingskorting in of haal de 3e datum weg", "Invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                lst_LoonHeffingTijdvak3.Select()
                Exit Function
            End If
            If lgs_LoonHeffingTijdvak3.IsEmpty = True And lst_LoonHeffingTijdvak3.SelectedIndex <> 0 Then
                MessageBox.Show("Vul de 3e loonheffingskorting in of haal de 3e datum weg", "Invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                lst_LoonHeffingTijdvak3.Select()
                Exit Function
            End If

            ' The tijdvakken must be filled in order: a third code without a second one is
            ' rejected.
            If lst_LoonHeffingTijdvak3.SelectedIndex <> 0 And lst_LoonHeffingTijdvak2.SelectedIndex = 0 Then
                MessageBox.Show("3e loonheffingskorting is ingevuld maar 2e niet. Vul eerst 2e in.", "Invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                lst_LoonHeffingTijdvak2.Select()
                Exit Function
            End If

            Fase = 16
            ' A second code must differ from the first and start strictly later. For example,
            ' first and second both on 01-01 fail the "<=" test below.
            If lst_LoonHeffingTijdvak2.SelectedIndex <> 0 Then
                If lst_LoonHeffingTijdvak2.SelectedIndex = lst_LoonHeffingTijdvak1.SelectedIndex Then
                    MessageBox.Show("2e loonheffingskorting kan niet gelijk zijn aan 1ste.", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                    tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                    lst_LoonHeffingTijdvak2.Select()
                    Exit Function
                End If
                If lgs_LoonHeffingTijdvak2.DatumAsDate <= lgs_LoonHeffingTijdvak1.DatumAsDate Then
                    MessageBox.Show("Datum van ingang 2e loonheffingskorting moet zijn NA die van 1ste loonheffingskorting.", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                    tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                    lst_LoonHeffingTijdvak2.Select()
                    Exit Function
                End If
            End If

            Fase = 22
            ' Same rule one step further: the third code must differ from the second and start
            ' after it.
            If lst_LoonHeffingTijdvak3.SelectedIndex <> 0 Then
                If lst_LoonHeffingTijdvak3.SelectedIndex = lst_LoonHeffingTijdvak2.SelectedIndex Then
                    MessageBox.Show("3e loonheffingskorting kan niet gelijk zijn aan 2e.", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                    tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                    lst_LoonHeffingTijdvak3.Select()
                    Exit Function
                End If
                If lgs_LoonHeffingTijdvak3.DatumAsDate <= lgs_LoonHeffingTijdvak2.DatumAsDate Then
                    MessageBox.Show("Datum van ingang 3e loonheffingskorting moet zijn NA die van 2e loonheffingskorting.", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                    tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                    lst_LoonHeffingTijdvak3.Select()
                    Exit Function
                End If
            End If

            ' Applies only when the in-dienst date falls in the boekjaar. Integer.Parse throws on
            ' a non-numeric boekJaar, which ends in the Catch and returns False. A True result
            ' from ControleOpDatum leads to the rule in the message: the first tijdvak must start
            ' on or after the in-dienst day and month.
            If lgs_DatumInDienst.ControleOpJaar(Integer.Parse(instellingen.boekJaar), SelnoDor.SelnoDorDateBox.CheckOpties.GelijkAanBoekJaar) = True Then
                If lgs_LoonHeffingTijdvak1.ControleOpDatum(lgs_DatumInDienst.DatumAsDagMaand, SelnoDor.SelnoDorDateBox.CheckOpties.NaDatum) Then
                    If snelEruit = True Then      'Geen keus, nu snel eruit klaarblijkelijk.
                        ' Uses the first five characters of the formatted in-dienst date, in the
                        ' same day-month form as the "01-01" default.
                        lgs_LoonHeffingTijdvak1.AddValue(lgs_DatumInDienst.DatumAsFormatted.Substring(0, 5))
                    ElseIf MessageBox.Show("Datum van ingang 1ste code heffingskorting moet zijn GELIJK of NA datum in dienst.", LI, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                        lgs_LoonHeffingTijdvak1.AddValue(lgs_DatumInDienst.DatumAsFormatted.Substring(0, 5))
                        snelEruit = True
                    Else
                        tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                        tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                        ' Clears the field before focusing it, so the user has to type a new date.
                        lgs_LoonHeffingTijdvak1.Text = ""
                        lgs_LoonHeffingTijdvak1.Select()
                        Exit Function
                    End If
                End If
            End If
            ' * werknemer werd automatish (100 %) verzekerd (15-100), maar ook zonder zwverzekerd (13-000)
            If chk_ZwVerzekerd.Checked = False AndAlso (cbo_InkomensCode.Text.Substring(0, 2) = "13" Or cbo_InkomensCode.Text.Substring(0, 2) = "15") Then
                ' Runs only when ZW is not checked and the inkomenscode starts with 13 or 15. An
                ' inkomenscode text shorter than two characters throws in that test and ends in
                ' the Catch. Counts the werknemersverzekeringen that are on both in WG (every 30th
                ' position from 351 to 591 equal to "J") and in the matching checkbox 11 to 19.
                Dim aantal As Integer = 0
                If WG(351) = "J" And chk_VerzekeringToepassen11.Checked = True Then aantal += 1
                If WG(381) = "J" And chk_VerzekeringToepassen12.Checked = True Then aantal += 1
                If WG(411) = "J" And chk_VerzekeringToepassen13.Checked = True Then aantal += 1
                If WG(441) = "J" And chk_VerzekeringToepassen14.Checked = True Then aantal += 1
                If WG(471) = "J" And chk_VerzekeringToepassen15.Checked = True Then aantal += 1
                If WG(501) = "J" And chk_VerzekeringToepassen16.Checked = True Then aantal += 1
                If WG(531) = "J" And chk_VerzekeringToepassen17.Checked = True Then aantal += 1
                If WG(561) = "J" And chk_VerzekeringToepassen18.Checked = True Then aantal += 1
                If WG(591) = "J" And chk_VerzekeringToepassen19.Checked = True Then aantal += 1
                ' Four or more insurances on while ZW is off is treated as a likely mistake. Yes
                ' opens the Instelling tab and returns False; No falls through and the check
                ' passes.
                If aantal > 3 Then      ' er zijn 4 of meer werknemersverzekeringen toegekend.
                    If MessageBox.Show("ZW bij tab Instelling > Werknemersverzekeringen staat uit. Wilt u dat nu controleren of aanpassen? ", "Waarschijnlijke fout", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                        tbc_WerkNemer.SelectedTab = tpg_Instelling
                        Exit Function
                    End If
                End If
            End If
            ' Reached only when every check has passed or been auto-filled.
            LoonHeffingChecks = True
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - LoonHeffingsChecks"
            ErPres()
            ' Any exception is reported and counts as a failed check.
            LoonHeffingChecks = False
        End Try

    End Function

    ''' <summary>
    ''' EmployeeToArray runs first, so WG, Wlk and the other arrays reflect the form before the
    ''' calculation. The confirmation is asked only when a fixed wage is already non-zero and a
    ''' booking file exists. For example, wgNr "12" and empNr "5" check pad + "12\12SL5.dat". The
    ''' default button is No, so pressing Enter keeps the old wage.
    ''' </summary>
    Private Sub cmd_VastLoon_Click(sender As Object, e As EventArgs) Handles cmd_VastLoon.Click
        Try
            ErBnaam = ""
            Fase = 0
            EmployeeToArray()

            ' Als het VOK loon al eerder was ingevuld, en duidelijk ook ingemt, dan vragen.
            If lgs_VastJaarLoon.GetalAsDouble <> 0 AndAlso File.Exists(pad + wgNr + "\" + wgNr + "SL" + empNr + ".dat") AndAlso (MessageBox.Show("Er is al een regelingloon of vast-overeengekomen loon ingevuld en er is al geboekt." + Environment.NewLine + "U verandert het loon in principe niet meer gedurende het hele jaar. Ook niet bij loonsverhogingen." + Environment.NewLine + "Wilt u toch wijzigen?", "Regelingloon", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No) Then
                Exit Sub
            End If
            'check op aanwezigheid van upaa of pzw in wl of uc
            Dim upaa As Boolean = False
            ' Reads WG at positions 52, 102 and so on up to 902 (18 slots, 50 apart), looking for
            ' a value starting with "UPAPZW". The Length > 5 guard keeps Substring(0, 6) from
            ' throwing on short values. The resulting flag is passed to
            ' BerekenVastOvereengekomenLoon together with the weekly hours and the full-time scale
            ' salary.
            Dim x As Integer = 51
            Do While x <= 901
                If WG(x + 1).Length > 5 AndAlso WG(x + 1).Substring(0, 6) = "UPAPZW" Then
                    upaa = True
                    Exit Do
                End If
                x += 50
            Loop

            'roep functie aan die vast loon berekent
            lgs_VastJaarLoon.AddValue(BerekenVastOvereengekomenLoon(lgs_UrenWeek.GetalAsDouble, lgs_SchaalSalarisVoltijd.GetalAsDouble, upaa, 2))

            'Waarschuwing afgeven bij schaalsalaris en vaste looncode 100
            If lgs_SchaalSalarisVoltijd.GetalAsDouble > 0 AndAlso Val(Wlk(1, 1)) = 100 Then
                ' Only a warning: the calculated wage is kept. The check looks at Wlk(1, 1), the
                ' first loon code in the array.
                MessageBox.Show("U heeft schaalsalaris ingevuld en ook looncode 100. Dat telt dubbel!", "Dubbel salaris", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_VastLoon_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the rooster dialog modally and then reads the shared roosterDagen and roosterUren. The
    ''' form fields are overwritten only when roosterDagen is above zero. The dialog is always
    ''' disposed in Finally, including after an error.
    ''' </summary>
    Private Sub cmd_Rooster_Click(sender As Object, e As EventArgs) Handles cmd_Rooster.Click
        Dim wf As New frm_Rooster()
        Try
            ErBnaam = ""
            Fase = 0
            wf.ShowDialog()
            If roosterDagen > 0 Then
                lgs_LoonDagenWeek.AddValue(roosterDagen)
                lgs_UrenWeek.AddValue(roosterUren)
            End If
            ' Als een vast maandloon is ingevuld kan nu, na het invullen van het rooster, de berekening van dat vast loon opnieuw plaatsvinden.
            If cmd_VastLoon.Visible = True Then
                ' Runs the whole cmd_VastLoon handler again, including its confirmation prompt, so
                ' the fixed wage follows the new hours.
                cmd_VastLoon.PerformClick()
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_Rooster_Click"
            ErPres()
        Finally
            wf.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Puts the panel in add mode. The code list is shown with no selection (index -1), so
    ''' LoonCodeVerplichtevelden makes the user pick a code before Uitvoeren succeeds.
    ''' </summary>
    Private Sub cmd_LoonCodeToevoegen_Click(sender As Object, e As EventArgs) Handles cmd_LoonCodeToevoegen.Click
        Try
            ErBnaam = ""
            Fase = 0
            lbl_ToevoegenInfo.Visible = False
            looncodeActie = loonCodeActies.toevoegen
            pnl_LoonVergoedingen.Visible = True
            lst_LoonCodes.Visible = True
            lbl_LoonCodeUitleg.Text = "Kies een looncode uit onderstaande lijst, voer" + Environment.NewLine +
            "daarnaast een bedrag in en klik op UITVOEREN"
            getypteLoonCode = ""
            lst_LoonCodes.Focus()
            lst_LoonCodes.SelectedIndex = -1
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_LoonCodeToevoegen_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Validates first and does nothing when a field is missing. KnoppenAanExtra undoes the
    ''' KnoppenUitExtra done by the Wijzigen button.
    ''' </summary>
    Private Sub cmd_LoonCodeUitvoeren_Click(sender As Object, e As EventArgs) Handles cmd_LoonCodeUitvoeren.Click
        Dim lkCode As String = ""
        Try
            ErBnaam = ""
            Fase = 0
            ' Eerst de verplicht in te vullen velden controleren
            If LoonCodeVerplichtevelden() = False Then Exit Sub
            KnoppenAanExtra()
            Select Case looncodeActie
                Case loonCodeActies.toevoegen
                    ' WlkLaatste is raised before it is used, so entries are 1-based. The stored
                    ' code is the first three characters of the list text. For example, "215 ..."
                    ' stores "215", and lkCode becomes (215 - 100) = "115".
                    WlkLaatste += 1
                    Wlk(1, WlkLaatste) = lst_LoonCodes.Text.Substring(0, 3)
                    lkCode = (Val(Wlk(1, WlkLaatste)) - 100).ToString
                    Wlk(2, WlkLaatste) = lgs_LoonCodeBedrag.GetalAsFormatted
                    VulGridLoonCodes()
                Case loonCodeActies.bewerken
                    ' Writes the same amount to the grid cell and to Wlk at row index + 1, which
                    ' relies on the grid rows being in Wlk order.
                    dgv_LoonCodes.CurrentRow.Cells(2).Value = lgs_LoonCodeBedrag.GetalAsFormatted
                    Wlk(2, dgv_LoonCodes.CurrentRow.Index + 1) = lgs_LoonCodeBedrag.GetalAsFormatted
                    ' Column 0 of the grid holds the code, so the same minus-100 offset gives the
                    ' LK index as in the add case.
                    lkCode = (Convert.ToInt32(dgv_LoonCodes.CurrentRow.Cells(0).Value) - 100).ToString
            End Select
            ' Sorting happens after the change in both modes.
            SorteerLoonCodes()
            ' Codes 111, 115 and 118, or LK(4, code) with "E" or "B" at character 28 or "2" at
            ' character 26, are treated as deductions. Because Or evaluates every operand, the LK
            ' lookups run even for 111, 115 and 118. An LK entry shorter than 28 characters
            ' therefore throws, and the Catch reports it. A zero or positive deduction only gets a
            ' reminder; the amount is still stored.
            If lkCode = "111" Or lkCode = "115" Or lkCode = "118" Or LK(4, ConvertToInt32(lkCode)).Substring(27, 1) = "E" Or
                LK(4, ConvertToInt32(lkCode)).Substring(27, 1) = "B" Or LK(4, ConvertToInt32(lkCode)).Substring(25, 1) = "2" Then          '  inhoudingen
                If lgs_LoonCodeBedrag.GetalAsDouble >= 0 Then
                    MessageBox.Show("Inhoudingen moet u negatief (met een MINteken) ingeven.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' Clears and hides the entry panel, then BerekenUurloon recalculates from the updated
            ' codes.
            lgs_LoonCodeBedrag.Text = ""
            pnl_LoonVergoedingen.Visible = False
            BerekenUurloon()
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_LoonCodeUitvoeren_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Requires a selected row. In edit mode the code list is hidden because only the amount can
    ''' change, and the amount field is prefilled from column 2 of the current row.
    ''' </summary>
    Private Sub cmd_LoonCodeWijzigen_Click(sender As Object, e As EventArgs) Handles cmd_LoonCodeWijzigen.Click
        Try
            ErBnaam = ""
            Fase = 0
            If dgv_LoonCodes.SelectedRows.Count = 0 Then
                MessageBox.Show("Selecteer de looncode die bewerkt moet worden.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            KnoppenUitExtra()
            looncodeActie = loonCodeActies.bewerken
            pnl_LoonVergoedingen.Visible = True
            lst_LoonCodes.Visible = False
            lbl_LoonCodeUitleg.Text = "Geef hieronder het bedrag en klik op uitvoeren"
            lgs_LoonCodeBedrag.AddValue(dgv_LoonCodes.CurrentRow.Cells(2).Value.ToString)
            lgs_LoonCodeBedrag.Select()
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_LoonCodeWijzigingen_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' An amount is always required; a chosen code is required only when adding. On an exception it
    ''' returns False, so Uitvoeren stops.
    ''' </summary>
    Private Function LoonCodeVerplichtevelden() As Boolean
        Try
            ErBnaam = ""
            Fase = 0

            If lgs_LoonCodeBedrag.IsEmpty = True Then
                MessageBox.Show("Vul een bedrag in.", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_LoonCodeBedrag.Select()
                Return False
            End If

            If looncodeActie = loonCodeActies.toevoegen AndAlso lst_LoonCodes.SelectedIndex < 0 Then
                MessageBox.Show("Kies een looncode", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                lst_LoonCodes.Select()
                Return False
            End If
            Return True
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-LoonCodeVerplichteVelden"
            ErPres()
            Return False
        End Try
    End Function


    ''' <summary>
    ''' On a right-click over a data row, makes column 1 of that row current before passing the same
    ''' arguments to dgv_LoonCodes_Click. Header clicks (RowIndex -1) skip the move but still make
    ''' that call.
    ''' </summary>
    Private Sub dgv_LoonCodes_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgv_LoonCodes.CellMouseClick
        Try
            Fase = 0
            ErBnaam = ""
            If e.Button = MouseButtons.Right Then
                If e.RowIndex >= 0 Then dgv_LoonCodes.CurrentCell = dgv_LoonCodes.Rows(e.RowIndex).Cells(1)
                dgv_LoonCodes_Click(sender, e)
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - dgv_LoonCodes_CellMouseClick"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Editing and deleting are possible only while the grid has a current row.
    ''' </summary>
    Private Sub dgv_LoonCodes_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_LoonCodes.SelectionChanged
        Try
            ErBnaam = ""
            Fase = 0
            If dgv_LoonCodes.CurrentRow IsNot Nothing Then
                cmd_LoonCodeWijzigen.Enabled = True
                cmd_LoonCodeVerwijderen.Enabled = True
            Else
                cmd_LoonCodeWijzigen.Enabled = False
                cmd_LoonCodeVerwijderen.Enabled = False
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-dgv_LoonCodes_SelectionChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Converts the row index to the 1-based Wlk position and shifts every later entry down one.
    ''' The loop runs to WlkLaatste + 1 and reads position i + 1, so it copies from up to WlkLaatste
    ''' + 2. For example, with WlkLaatste 3 and row 0 deleted, positions 1 to 4 take the values from
    ''' 2 to 5 and WlkLaatste becomes 2. The grid is then rebuilt from the array.
    ''' </summary>
    Private Sub cmd_LoonCodeVerwijderen_Click(sender As Object, e As EventArgs) Handles cmd_LoonCodeVerwijderen.Click
        Dim j As Integer
        Try
            ErBnaam = ""
            Fase = 0
            If dgv_LoonCodes.SelectedRows.Count = 0 Then
                MessageBox.Show("Selecteer de looncode die verwijderd moet worden.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            j = dgv_LoonCodes.CurrentRow.Index + 1
            For i As Integer = j To WlkLaatste + 1
                Wlk(1, i) = Wlk(1, i + 1)
                Wlk(2, i) = Wlk(2, i + 1)
            Next
            WlkLaatste -= 1
            VulGridLoonCodes()
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_LoonCodeVerwijderen_Click"
            ErPres()
        End Try
    End Sub


End Class
