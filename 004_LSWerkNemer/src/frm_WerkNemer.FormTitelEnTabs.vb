' Fills several tabs of the employee form from the shared arrays Emp, LK, ResStam and WG, and sets
' the help text shown above the tab control for whichever tab is active. Changing tabs always
' refreshes that text first; entering tab 2 also packs the employer and employee pension
' checkboxes into digit strings in Emp(94) and Emp(95), then runs BepaalPensSysteem and SetTabCao.
' Every routine resets ErBnaam and Fase on entry and moves Fase forward through fixed values; on
' an exception it sets ErModule and calls ErPres, with Fase left at the last value reached.
' Picking a reservation in the list calls EmployeeReserveringenToArray (except during form load)
' and then ReserveringenActies for the new one.
Option Explicit On
Imports LogiSalDataClasses
Imports LogiSalClasses
Imports LogiSalCustomControls
Imports SelnoDor

Partial Public Class frm_WerkNemer
    Inherits Form

    ''' <summary>
    ''' Rebuilds the payroll-code list and the reservation list; the payroll-code list is filled for
    ''' every sector, and only its visibility depends on the sector.
    ''' </summary>
    Private Sub SetTabReservering()
        Try
            ErBnaam = ""
            Fase = 0
            ' Only the bouw, bouw/afbouw, schoonmaak and uitzend sectors show the payroll-code
            ' list and its label.
            If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw Or currentSector = eSector.sectorSchoonmaak Or currentSector = eSector.sectorUitzend Then
                lst_LoonCodeBouwL.Visible = True
                lbl_LoonCodeBouwL.Visible = True
            Else
                lst_LoonCodeBouwL.Visible = False
                lbl_LoonCodeBouwL.Visible = False
            End If
            Fase = 8
            ' Clearing first keeps repeated calls from appending a second copy of every entry.
            lst_LoonCodeBouwL.Items.Clear()
            ' With this entry at position 0, list index n+1 always corresponds to LK column n.
            lst_LoonCodeBouwL.Items.Add("Niet van toepassing")
            Dim i = 0
            Do Until i > 99
                ' Adds all 100 LK columns, blank names included, so positions stay aligned; the
                ' code shown is LK(1,i) plus 100, e.g. a stored "5" is listed as "105 " followed
                ' by its name.
                lst_LoonCodeBouwL.Items.Add((ConvertToInt32(LK(1, i)) + 100).ToString + " " + LK(2, i))
                i += 1
            Loop
            Fase = 11
            ' Oude holds "VanFormLoad" while the reservation list is cleared, filled and given its
            ' selection, and is reset to "" right after.
            Oude = "VanFormLoad"
            lst_Reserveringen.Items.Clear()
            Dim i1 = 1
            Do Until i1 > 9
                ' Adds ResStam rows 1 to 9, so list index k holds reservation k+1 and the list
                ' always has nine entries.
                lst_Reserveringen.Items.Add(i1.ToString + " " + ResStam(i1, 2))
                i1 += 1
            Loop
            ' Selecting index 0 raises lst_Reserveringen.SelectedIndexChanged, which loads
            ' reservation 1 through ReserveringenActies(1).
            lst_Reserveringen.SelectedIndex = 0
            Oude = ""
        Catch ex As Exception
            ErModule = "frm_Werknemer - SetTabReservering"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Copies Emp slots 20, 22, 23 and 24 into the message, description, value and payslip-message
    ''' text boxes.
    ''' </summary>
    Private Sub SetTabExtra()
        Try
            ErBnaam = ""
            Fase = 0
            txt_Boodschap.Text = Emp(20)
            txt_BGOmschrijving.Text = Emp(22)
            txt_BGWaarde.Text = Emp(23)
            txt_BoodschapSlip.Text = Emp(24)
        Catch ex As Exception
            ErModule = "frm_Werknemer - SetTabExtra"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the salary tab: the payroll-code list, the code grid, the standard days, hours and
    ''' scale salary, the fixed-amount field and the no-wage-tax flag, and finally recomputes the
    ''' hourly wage.
    ''' </summary>
    Private Sub SetTabLoonEd()
        Try
            ErBnaam = ""
            Fase = 0
            Fase = 8
            ' The list is filled only while it is empty, so later visits to the tab keep the items
            ' already there.
            If lst_LoonCodes.Items.Count = 0 Then
                Dim i = 0
                Do Until i > 99
                    ' Columns with a blank name are skipped, so a list position does not map to an
                    ' LK index; the code number at the start of each item is what identifies the
                    ' entry.
                    If LK(2, i).Trim.Length <> 0 Then
                        lst_LoonCodes.Items.Add((ConvertToInt32(LK(1, i)) + 100).ToString + " " + LK(2, i))
                    End If
                    i = i + 1
                Loop
            End If
            Fase = 18
            ' The add-hint label shows only while WlkLaatste is zero or less.
            If WlkLaatste > 0 Then
                lbl_ToevoegenInfo.Visible = False
            Else
                lbl_ToevoegenInfo.Visible = True
            End If
            Fase = 26
            VulGridLoonCodes()
            Fase = 64
            lgs_SchaalSalarisVoltijd.AddValue(Emp(91))
            lgs_LoonDagenWeek.AddValue(Emp(92))
            lgs_UrenWeek.AddValue(Emp(93))
            ' Emp(90) is used directly as the list index; a value outside the list's range throws,
            ' and the Catch then skips every remaining step of this routine.
            lst_TabelPeriode.SelectedIndex = ConvertToInt32(Emp(90))
            lgs_AfwijkendBrutoUurLoon.AddValue(Emp(97))
            lgs_AfwijkendNettoUurLoon.AddValue(Emp(98))
            ' VastLoonActies sets the fixed-amount controls from WG first; for the bouw sectors
            ' the block below then overrides their visibility and label text.
            VastLoonActies()
            If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw Then
                ' Substring(9) drops the first nine characters, which is exactly the marker when
                ' it begins the string, e.g. "VEUBEDRAG1250" gives "1250".
                If Emp(57).IndexOf("VEUBEDRAG") <> -1 Then lgs_VastJaarLoon.AddValue(Emp(57).Substring(9))
                lgs_VastJaarLoon.Visible = True
                cmd_VastLoon.Visible = False
                lbl_VastJaarLoon.Text = "Vaste eindejaarsuitkering"
                lbl_VastJaarLoon.Visible = True
            End If
            ' Emp(56) is read as an integer, and any nonzero value ticks the box, e.g. "1" gives
            ' True and "0" gives False.
            chk_GeenLoonheffing.Checked = Convert.ToBoolean(ConvertToInt32(Emp(56)))
            ' Runs last so the hourly wage is computed from the period, days, hours and amounts
            ' loaded above.
            BerekenUurloon()
        Catch ex As Exception
            ErModule = "frm_Werknemer - SetTabLoonEd"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Picks the help text for tabs 0 to 9; any other index leaves Titel as "", which clears the
    ''' label.
    ''' </summary>
    Private Sub SetFormTitel(TabIndex As Integer)
        Dim Titel As String = ""
        Try
            ErBnaam = ""
            Fase = 0

            Select Case TabIndex
                Case 0
                    Titel = "in WERKNEMER kunt u veel persoonlijke informatie plaatsen." + Environment.NewLine + "U kunt bladeren door de werknemers (van deze werkgever) met de navigatieknoppen (met pijlen) aan de recherkant." _
                          + Environment.NewLine + "De tekst in dit blokje wijzigt als u een andere tab kiest. Druk op F2 voor meer informatie."
                Case 1
                    Titel = "Vul hier de gegevens in van de verschillende bankrekeningen." + Environment.NewLine + "Als de gegevens niet anders zijn dan die op de tab Algemeen dan mag u de velden Begunstigde en Woonplaats leeglaten." _
                          + Environment.NewLine + "Bij omschrijving kunt u bijvoorbeeld een polisnummer invullen." + Environment.NewLine + "U kunt een rekeningnummer aan een loonkode koppelen. Dan komt bank/bedrag extra onderaan de slip en in de betaalstaat."
                Case 2
                    ' Only sector "052" gets the extra paragraph about filling in Aard
                    ' Arbeidsverhouding on tab Sociaal first.
                    If SectorID = "052" Then
                        Titel = "Hier vindt u CAO en pensioengerelateerde velden die o.a. van belang zijn voor loonaangifte en pensioenaangifte." + Environment.NewLine + Environment.NewLine _
                              + "Voor uitzendkracht en payroll dient u de Aard Arbeidsverhouding op tab Sociaal eerst in te vullen voor u hier " + Environment.NewLine + "nadere velden vindt." + Environment.NewLine
                    Else
                        Titel = "Hier vindt u CAO en pensioengerelateerde velden die o.a. van belang zijn voor loonaangifte en pensioenaangifte" + Environment.NewLine
                    End If
                Case 3
                    Titel = "Deze informatie is van belang voor het UWV en de inhouding AWf (hoog of laag). " + Environment.NewLine _
                          + "Selecteer aan de rechterkant de instellingen voor het bepalen van het tarief AWf." + Environment.NewLine _
                          + "Voor het lage tarief is de ao van onbepaalde duur en schriftelijk en is werknemer geen oproepkracht." + Environment.NewLine _
                          + "Ook geldt laag voor BBL en doorbetaling ziekengeld."
                Case 4
                    Titel = "De rubriek loonheffingskorting moet u invullen. " + Environment.NewLine _
                          + "Vergeet niet de andere subtabs en vooral de FISCALE VRAGEN door te lopen." + Environment.NewLine _
                          + "Het verhaal bij 'Bijzonder Tarief voor de loonheffing' is belangrijk genoeg om goed te lezen." + Environment.NewLine _
                          + "Druk op F2 voor meer informatie."
                Case 5
                    Titel = "Hier kunt u de loonkostenvoordeelregelingen aan/uit zetten." + Environment.NewLine _
                          + "Deze instelling gaat mee met de boeking." + Environment.NewLine _
                          + "En vervolgens gaat het vanuit de boeking in de loonaangifte." + Environment.NewLine _
                          + "Als u het wilt corrigeren zult u dus ook de boeking over moeten doen."
                Case 6
                    Titel = "U kunt de INHOUDINGEN per werknemer nog eens uit zetten." + Environment.NewLine _
                          + "De inhoudingen die lichtgekleurd zijn staan bij de Werkgever al uit." + Environment.NewLine _
                          + "LET OP: Als alle werknemersverzekeringen uit staan zet LogiSal ook het Svloon uit." + Environment.NewLine _
                          + "LET OP: Als Zvw beiden uit staan zet logiSal ook het Zvwloon uit."
                Case 7
                    Titel = "U kunt maximaal 9 reserveringen activeren per werkgever. Dit doet u via Werkgever tab Reserveringen." + Environment.NewLine _
                          + "Klik op de reservering waarvan u de instellingen wilt zien/wijzigen." + Environment.NewLine _
                          + "Bij de reservering VAKANTIEGELD kunt u de beginstand (per 1 januari) van de werknemer invullen." + Environment.NewLine _
                          + "De 9e reservering gaat over snipperuren of dagen: aantallen dus en geen geld." + Environment.NewLine _
                          + "Zoek in de Help (F1) op snipperuren voor meer informatie over dit onderwerp."
                Case 8
                    Titel = "U kunt hier vrije tekst (informatie) opnemen die voor u en/of de werknemer van belang is." + Environment.NewLine _
                          + "Het onderste gedeelte wordt bijvoorbeeld gebruikt voor een aanduiding zoals: CAO-groep     IV-A" + Environment.NewLine _
                          + "Via de knop 'Uw bestand' kunt u een map opnen met bestand(en) van de desbetreffende werknemer."
                Case 9
                    Titel = "Kies eerst de betaaltermijn en het standaard aantal dagen en uren per week." + Environment.NewLine _
                          + "Ook een parttimer en een uurloner hebben een standaard aantal dagen/uren. En als u ze niet weet laat u dagen op 5 en uren op 40 staan." + Environment.NewLine _
                          + "Indien van toepassing kunt u een schaalsalaris voor voltijd invullen. LogiSal berekent dan zelf het salaris bij bereken. U gebruikt dan looncode 100 niet." + Environment.NewLine _
                          + "Bij looncodes kunt u een tijdvakloon of een uurloon toevoegen. En natuurlijk andere looncodes die vast zijn voor deze werknemer. Variabele looncodes " + Environment.NewLine _
                          + "(zoals overuren) kunt u bij BEREKEN invullen."
            End Select
            lbl_FormTitle.Text = Titel
        Catch ex As Exception
            ErModule = "frm_Werknemer - SetFormTitel"
            ErPres()
        End Try
    End Sub
    Private Sub tbc_WerkNemer_Enter(sender As Object, e As EventArgs) Handles tbc_WerkNemer.Enter
    End Sub
    ''' <summary>
    ''' Runs whenever another tab is picked; the pension bookkeeping below runs only when the new
    ''' tab is index 2.
    ''' </summary>
    Private Sub tbc_WerkNemer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tbc_WerkNemer.SelectedIndexChanged
        Dim pensioenwerkgever As String
        Dim pensioenwerknemer As String
        Try
            ErBnaam = ""
            Fase = 0
            ' The help text is updated before anything that might throw, so it follows the tab
            ' even when the rest fails.
            SetFormTitel(tbc_WerkNemer.SelectedIndex)
            ' Bij cao neemt men soms (en soms niet) de pensioengrondslag over af (bij wissel van CAO)
            If tbc_WerkNemer.SelectedIndex = 2 Then
                ' Werkgever
                pensioenwerkgever = Convert.ToInt32(chk_PensioenWgDeel1.Checked) & Convert.ToInt32(chk_PensioenWgDeel2.Checked) & Convert.ToInt32(chk_PensioenWgDeel3.Checked) &
                    Convert.ToInt32(chk_PensioenWgDeel4.Checked) & Convert.ToInt32(chk_PensioenWgDeel5.Checked) & Convert.ToInt32(chk_PensioenWgDeel6.Checked) &
                    Convert.ToInt32(chk_PensioenWgDeel7.Checked) & Convert.ToInt32(chk_PensioenWgDeel8.Checked) & Convert.ToInt32(chk_PensioenWgDeel9.Checked) &
                    Convert.ToInt32(chk_PensioenWgDeel10.Checked) & Convert.ToInt32(chk_VerzekeringToepassen11.Checked) & Convert.ToInt32(chk_VerzekeringToepassen12.Checked) &
                    Convert.ToInt32(chk_VerzekeringToepassen13.Checked) & Convert.ToInt32(chk_VerzekeringToepassen14.Checked) & Convert.ToInt32(chk_VerzekeringToepassen15.Checked) &
                    Convert.ToInt32(chk_VerzekeringToepassen16.Checked) & Convert.ToInt32(chk_VerzekeringToepassen17.Checked) & Convert.ToInt32(chk_VerzekeringToepassen18.Checked) &
                    Convert.ToInt32(chk_VerzekeringToepassen19.Checked) & Convert.ToInt32(chk_VerzekeringToepassen20.Checked) &
                    Convert.ToInt32(chk_SocialeFondsenWgDeel21.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel22.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel23.Checked) &
                    Convert.ToInt32(chk_SocialeFondsenWgDeel24.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel25.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel26.Checked) &
                    Convert.ToInt32(chk_SocialeFondsenWgDeel27.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel28.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel29.Checked) &
                    Convert.ToInt32(chk_SocialeFondsenWgDeel30.Checked)
                Fase = 780
                ' Werknemer
                pensioenwerknemer = Convert.ToInt32(chk_PensioenWnDeel1.Checked) & Convert.ToInt32(chk_PensioenWnDeel2.Checked) & Convert.ToInt32(chk_PensioenWnDeel3.Checked) &
                    Convert.ToInt32(chk_PensioenWnDeel4.Checked) & Convert.ToInt32(chk_PensioenWnDeel5.Checked) & Convert.ToInt32(chk_PensioenWnDeel6.Checked) &
                    Convert.ToInt32(chk_PensioenWnDeel7.Checked) & Convert.ToInt32(chk_PensioenWnDeel8.Checked) & Convert.ToInt32(chk_PensioenWnDeel9.Checked) &
                    Convert.ToInt32(chk_PensioenWnDeel10.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel11.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel12.Checked) &
                    Convert.ToInt32(chk_VerzekeringWnDeel13.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel14.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel15.Checked) &
                    Convert.ToInt32(chk_VerzekeringWnDeel16.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel17.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel18.Checked) &
                    Convert.ToInt32(chk_VerzekeringWnDeel19.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel20.Checked) &
                    Convert.ToInt32(chk_SocialeFondsenWnDeel21.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel22.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel23.Checked) &
                    Convert.ToInt32(chk_SocialeFondsenWnDeel24.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel25.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel26.Checked) &
                    Convert.ToInt32(chk_SocialeFondsenWnDeel27.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel28.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel29.Checked) &
                    Convert.ToInt32(chk_SocialeFondsenWnDeel30.Checked)
                Fase = 801
                ' Both strings are stored before BepaalPensSysteem and SetTabCao run, so those
                ' calls see the checkbox state as it is now.
                Emp(94) = pensioenwerkgever
                Emp(95) = pensioenwerknemer
                BepaalPensSysteem()
                ' Oude is cleared before SetTabCao fills the tab.
                Oude = ""
                SetTabCao()
            End If
        Catch ex As Exception
            ErModule = "frm_Werknemer - tbc_WerkNemer_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Shows the fixed-annual-amount controls only when the employer has at least one qualifying
    ''' item among items 0 to 9 and 20 to 29.
    ''' </summary>
    Private Sub VastLoonActies()
        Dim VastLoonGevonden = False
        Try
            ErBnaam = ""
            Fase = 0

            Fase = 66
            Fase = 68
            ' WG keeps 30 slots per item: the on/off flag at 51+t*30 and the amount at 67+t*30,
            ' e.g. item t=2 is checked via WG(111) and WG(127).
            For t As Integer = 0 To 30 - 1
                ' Items 10 to 19 are never considered, whatever their flags hold.
                If t < 10 Or t > 19 Then
                    If WG(51 + (t * 30)) = "J" Then
                        ' Condition changed when Vaste Eindejaarsuitkering or Bijdrage FlexpensioenS and K not allowed (code 10-19) to be set for fixed amount
                        ' Minimum vast bedrag is 10 since no other fixed rates are allowed
                        If Val(WG(67 + t * 30)) > 10 Then
                            VastLoonGevonden = True
                            ' The first qualifying item is enough, so the loop stops there.
                            Exit For
                        End If
                    End If
                End If

            Next
            ' Emp(57) is loaded only when an item qualifies; the three controls below are shown or
            ' hidden together.
            If VastLoonGevonden Then lgs_VastJaarLoon.AddValue(Emp(57))
            lgs_VastJaarLoon.Visible = VastLoonGevonden
            lbl_VastJaarLoon.Visible = VastLoonGevonden
            cmd_VastLoon.Visible = VastLoonGevonden
        Catch ex As Exception
            ErModule = "frm_Werknemer - BepalenSector"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Copies the employee's SV, ZVW, WW and WIA figures and two blocks of per-item totals from Emp
    ''' into CumEmp at the same indexes.
    ''' </summary>
    Private Sub EmployeeTotalenVullen()
        Try
            ErBnaam = ""
            Fase = 0
            'SV
            CumEmp(104) = Emp(104)
            CumEmp(107) = Emp(107)
            ' ZVW
            CumEmp(102) = Emp(102)
            CumEmp(110) = Emp(110)
            ' WW Loon
            CumEmp(162) = Emp(162)
            ' WIA Rek
            CumEmp(161) = Emp(161)

            ' Covers indexes 131 to 160 and 181 to 210.
            For i As Integer = 1 To 30
                CumEmp(130 + i) = Emp(130 + i)
                CumEmp(180 + i) = Emp(180 + i)
            Next
            ' Covers indexes 121 to 130 and 171 to 180, which do not overlap the ranges of the
            ' first loop.
            For i As Integer = 1 To 10
                CumEmp(120 + i) = Emp(120 + i)
                CumEmp(170 + i) = Emp(170 + i)
            Next

        Catch ex As Exception
            ErModule = "frm_Werknemer - EmployeeTotalenVullen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Handles a change of selected reservation in lst_Reserveringen.
    ''' </summary>
    Private Sub lst_ResNamen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Reserveringen.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0

            ' EmployeeReserveringenToArray is skipped while FormLoad is true, and otherwise runs
            ' before the next reservation is shown.
            If FormLoad = False Then EmployeeReserveringenToArray()
            ' The list is zero-based while reservations are numbered 1 to 9 as in ResStam, hence
            ' the +1.
            ReserveringenActies(lst_Reserveringen.SelectedIndex + 1)
            ' The group box caption copies the item text, e.g. "1 " and the name; when no item is
            ' selected, SelectedItem is Nothing and this line throws, which is handled by the
            ' Catch.
            grb_ReserveringenOpties.Text = lst_Reserveringen.SelectedItem.ToString
        Catch ex As Exception
            ErModule = "frm_Werknemer - lst_ResNamen_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub
End Class
