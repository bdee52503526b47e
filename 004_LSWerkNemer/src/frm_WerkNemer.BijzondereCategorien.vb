' Event handlers for the form's special-category and payroll settings: artist and sportsperson
' options, the 30% scheme, the no-wage-tax flag, table period and colour, days per week,
' reservation amount and wage-code entry. CheckedChanged handlers keep the artist and sportsperson
' boxes mutually exclusive and enable the matching fee field. Leave handlers compare the box with
' its stored value in the shared Emp array and, if SlipCheck reports existing slips, ask before
' accepting the change. Other handlers write list indexes and formatted numbers back into Emp, and
' the two insurance helpers tick boxes by looking up codes in the WG array. Each handler clears
' ErBnaam and Fase first; on an exception it sets ErModule to its own name and calls ErPres.
Imports C1.C1Zip
Imports System.Data.SqlClient
Imports LogiSal.Controle
Imports SelnoDor.GeneralFunctions
Imports Newtonsoft.Json

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

#Region " verzekeringen "

    ''' <summary>
    ''' Unticks "Toepassen" boxes 11 to 20 whose slot in WG holds one of four codes. For x = 350, i
    ''' = (300 / 30) + 1 = 11 and the code read is WG(352); for x = 380, i = 12 and the code is
    ''' WG(382). For x = 620, i = 20. The slot for box n is therefore WG(30n + 22), the same one
    ''' ArtiestBinnenlandInstellingActies reads.
    ''' </summary>
    Private Sub StagiaireInstellingenActies()
        Try
            ErBnaam = ""
            Fase = 0
            For x As Integer = 350 To 620
                ' Fase tracks the loop position, so after an exception it holds the x being
                ' processed.
                Fase = x
                ' At x values that are not multiples of 30 apart from 350, the division gives a
                ' fraction, so the result depends on how ConvertToInt32 rounds. Any i outside 11
                ' to 20 matches no Case and changes nothing.
                Dim i As Integer = ConvertToInt32(((x - 50) / 30) + 1)
                ' "=" compares the text literally, so the asterisk must be present in WG for a
                ' match; it is not a wildcard. All four branches have the same effect and differ
                ' only in the code they accept.
                If WG(x + 2) = "WNSWE*" Then
                    Select Case i
                        Case 11
                            chk_VerzekeringToepassen11.Checked = False
                        Case 12
                            chk_VerzekeringToepassen12.Checked = False
                        Case 13
                            chk_VerzekeringToepassen13.Checked = False
                        Case 14
                            chk_VerzekeringToepassen14.Checked = False
                        Case 15
                            chk_VerzekeringToepassen15.Checked = False
                        Case 16
                            chk_VerzekeringToepassen16.Checked = False
                        Case 17
                            chk_VerzekeringToepassen17.Checked = False
                        Case 18
                            chk_VerzekeringToepassen18.Checked = False
                        Case 19
                            chk_VerzekeringToepassen19.Checked = False
                        Case 20
                            chk_VerzekeringToepassen20.Checked = False
                    End Select
                ElseIf WG(x + 2) = "WNSWAOBASIS*" Then
                    Select Case i
                        Case 11
                            chk_VerzekeringToepassen11.Checked = False
                        Case 12
                            chk_VerzekeringToepassen12.Checked = False
                        Case 13
                            chk_VerzekeringToepassen13.Checked = False
                        Case 14
                            chk_VerzekeringToepassen14.Checked = False
                        Case 15
                            chk_VerzekeringToepassen15.Checked = False
                        Case 16
                            chk_VerzekeringToepassen16.Checked = False
                        Case 17
                            chk_VerzekeringToepassen17.Checked = False
                        Case 18
                            chk_VerzekeringToepassen18.Checked = False
                        Case 19
                            chk_VerzekeringToepassen19.Checked = False
                        Case 20
                            chk_VerzekeringToepassen20.Checked = False
                    End Select
                ElseIf WG(x + 2) = "WNSWHK*" Then
                    Select Case i
                        Case 11
                            chk_VerzekeringToepassen11.Checked = False
                        Case 12
                            chk_VerzekeringToepassen12.Checked = False
                        Case 13
                            chk_VerzekeringToepassen13.Checked = False
                        Case 14
                            chk_VerzekeringToepassen14.Checked = False
                        Case 15
                            chk_VerzekeringToepassen15.Checked = False
                        Case 16
                            chk_VerzekeringToepassen16.Checked = False
                        Case 17
                            chk_VerzekeringToepassen17.Checked = False
                        Case 18
                            chk_VerzekeringToepassen18.Checked = False
                        Case 19
                            chk_VerzekeringToepassen19.Checked = False
                        Case 20
                            chk_VerzekeringToepassen20.Checked = False
                    End Select
                ElseIf WG(x + 2) = "WNSWA*" Then
                    Select Case i
                        Case 11
                            chk_VerzekeringToepassen11.Checked = False
                        Case 12
                            chk_VerzekeringToepassen12.Checked = False
                        Case 13
                            chk_VerzekeringToepassen13.Checked = False
                        Case 14
                            chk_VerzekeringToepassen14.Checked = False
                        Case 15
                            chk_VerzekeringToepassen15.Checked = False
                        Case 16
                            chk_VerzekeringToepassen16.Checked = False
                        Case 17
                            chk_VerzekeringToepassen17.Checked = False
                        Case 18
                            chk_VerzekeringToepassen18.Checked = False
                        Case 19
                            chk_VerzekeringToepassen19.Checked = False
                        Case 20
                            chk_VerzekeringToepassen20.Checked = False
                    End Select
                End If
            Next
        Catch ex As Exception
            ' Reports the failure under this method's name; any exception ends the loop, and boxes
            ' already unticked stay unticked.
            ErModule = "Emp-frm_Werknemer-StagiaireInstellingenActies"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets both the "Toepassen" and "WnDeel" boxes of every insurance slot 11 to 20 whose code in
    ''' WG equals zoekCode. Value True ticks them and False clears them.
    ''' </summary>
    Private Sub ArtiestBinnenlandInstellingActies(zoekCode As String, ByVal value As Boolean)
        Try
            ErBnaam = ""
            Fase = 0
            For x As Integer = 1 To 30
                ' Slot x's code sits at WG(x * 30 + 22). For example, x = 11 reads WG(352) and x =
                ' 20 reads WG(622).
                If WG(x * 30 + 22) = zoekCode Then
                    ' Matches in slots 1 to 10 are skipped here. Matches in slots 21 to 30 pass
                    ' this test but hit no Case, so they are also left alone.
                    If x > 10 Then
                        Select Case x
                            Case 11
                                chk_VerzekeringToepassen11.Checked = value
                                chk_VerzekeringWnDeel11.Checked = value
                            Case 12
                                chk_VerzekeringToepassen12.Checked = value
                                chk_VerzekeringWnDeel12.Checked = value
                            Case 13
                                chk_VerzekeringToepassen13.Checked = value
                                chk_VerzekeringWnDeel13.Checked = value
                            Case 14
                                chk_VerzekeringToepassen14.Checked = value
                                chk_VerzekeringWnDeel14.Checked = value
                            Case 15
                                chk_VerzekeringToepassen15.Checked = value
                                chk_VerzekeringWnDeel15.Checked = value
                            Case 16
                                chk_VerzekeringToepassen16.Checked = value
                                chk_VerzekeringWnDeel16.Checked = value
                            Case 17
                                chk_VerzekeringToepassen17.Checked = value
                                chk_VerzekeringWnDeel17.Checked = value
                            Case 18
                                chk_VerzekeringToepassen18.Checked = value
                                chk_VerzekeringWnDeel18.Checked = value
                            Case 19
                                chk_VerzekeringToepassen19.Checked = value
                                chk_VerzekeringWnDeel19.Checked = value
                            Case 20
                                chk_VerzekeringToepassen20.Checked = value
                                chk_VerzekeringWnDeel20.Checked = value
                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-ArtiestBinnenlandInstellingActies"
            ErPres()
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Fires on every change, including during form load, because there is no FormLoad guard.
    ''' Ticking foreign artist zeroes and locks the foreign-sportsperson fee, clears the conflicting
    ''' categories and opens the artist fee.
    ''' </summary>
    Private Sub chk_ArtiestBuitenland_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ArtiestBuitenland.CheckedChanged
        Try
            ErBnaam = ""
            Fase = 0

            If chk_ArtiestBuitenland.Checked Then
                lgs_SporterBuitenlandGage.AddValue("0")
                lgs_SporterBuitenlandGage.Enabled = False
                ' Clearing the other boxes raises their own CheckedChanged handlers. The
                ' sportsperson handler only acts when its box is checked, so clearing it does not
                ' bounce back here.
                chk_ArtiestBinnenland.Checked = False
                chk_SporterBuitenland.Checked = False
                chk_Student.Checked = False
                lgs_ArtiestGage.Enabled = True
            Else
                ' Unticking only locks the artist fee field; its value is kept, not reset to 0.
                lgs_ArtiestGage.Enabled = False
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_ArtiestBuitenland_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chk_ArtiestBuitenland_Leave(sender As Object, e As EventArgs) Handles chk_ArtiestBuitenland.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Convert.ToInt32 turns the box state into 1 or 0 for comparison with the stored
            ' Emp(76). AndAlso means SlipCheck is only called when the state actually differs. For
            ' example, checked with Emp(76) = "0" gives 1 <> 0, so the prompt appears if slips
            ' exist.
            If Convert.ToInt32(chk_ArtiestBuitenland.Checked) <> ConvertToInt32(Emp(76)) AndAlso SlipCheck() Then
                If MessageBox.Show("U wijzigt ARTIEST BUITENLAND terwijl er al salarisspecificaties zijn." & Environment.NewLine & "Bij wijziging van deze status adviseren wij een nieuwe werknemer te maken." & Environment.NewLine & "Wilt u deze wijziging doorzetten?", "Controle", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.No Then
                    ' Any nonzero stored value restores the box as checked. Restoring raises
                    ' CheckedChanged again, which resets the fee fields to match. Exit Sub stops
                    ' the deductions below from being cleared.
                    chk_ArtiestBuitenland.Checked = ConvertToInt32(Emp(76)) <> 0
                    Exit Sub
                End If
            End If
            ' Runs whenever the box is still checked on Leave, even if its state did not change.
            ' Emp(94) and Emp(95) are overwritten with thirty zeros each, and SetTabInstelling
            ' refreshes the settings tab from them.
            If chk_ArtiestBuitenland.Checked Then
                Emp(94) = "000000000000000000000000000000"
                Emp(95) = "000000000000000000000000000000"
                SetTabInstelling()
                MessageBox.Show("Alle inhoudingen (tab instelling) zijn uitgezet." & Environment.NewLine & "Controleer alle inhoudingen op de tab INSTELLING", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_ArtiestBuitenland_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub chk_GeenLoonheffing_Leave(sender As Object, e As EventArgs) Handles chk_GeenLoonheffing.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Same confirm-or-revert check as the foreign-artist box, against Emp(56). No Exit Sub
            ' is needed because nothing follows the prompt.
            If Convert.ToInt32(chk_GeenLoonheffing.Checked) <> ConvertToInt32(Emp(56)) AndAlso SlipCheck() Then
                If MessageBox.Show("U wijzigt GEEN LOONHEFFING INHOUDEN terwijl er al salarisspecificaties zijn." & Environment.NewLine & "Bij wijziging van deze status adviseren wij een nieuwe werknemer te maken." & Environment.NewLine & "Wilt u deze wijziging doorzetten?", "Controle", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.No Then
                    chk_GeenLoonheffing.Checked = ConvertToInt32(Emp(56)) <> 0
                End If
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_GeenLoonheffing_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub chk_Nedeco_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Nedeco.CheckedChanged
        Try
            ErBnaam = ""
            Fase = 0
            ' Skipped during load so that filling the form from stored data does not clear the
            ' anonymous rate or show the message.
            If FormLoad Then Exit Sub
            If chk_Nedeco.Checked Then
                chk_AnoniemTarief.Checked = False
                MessageBox.Show("De 30%-regeling is bijzonder." & Environment.NewLine & "Wij adviseren u de boodschap onderaan de slip in te vullen. Zie de tab EXTRA.", "30% regeling", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_Nedeco_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chk_Nedeco_Leave(sender As Object, e As EventArgs) Handles chk_Nedeco.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' The stored flag is the single character at index 10 of Emp(58). A string shorter
            ' than 11 characters makes Substring throw, and the exception is reported through
            ' ErPres.
            If Convert.ToInt32(chk_Nedeco.Checked) <> ConvertToInt32(Emp(58).Substring(10, 1)) AndAlso SlipCheck() Then
                If MessageBox.Show("U wijzigt 30%-regeling terwijl er al salarisspecificaties zijn." & Environment.NewLine & "Wilt u deze wijziging doorzetten?", "Controle", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.No Then
                    chk_Nedeco.Checked = ConvertToInt32(Emp(58).Substring(10, 1)) <> 0
                End If
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_Nedeco_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the foreign-artist handler: zeroes and locks the artist fee, clears both artist
    ''' boxes and opens the sportsperson fee. Unlike the artist handler, it has no branch for
    ''' unticking, so the fee field stays enabled.
    ''' </summary>
    Private Sub chk_SporterBuitenland_CheckedChanged(sender As Object, e As EventArgs) Handles chk_SporterBuitenland.CheckedChanged
        Try
            ErBnaam = ""
            Fase = 0
            If chk_SporterBuitenland.Checked Then
                lgs_ArtiestGage.AddValue("0")
                lgs_ArtiestGage.Enabled = False
                chk_ArtiestBuitenland.Checked = False
                chk_ArtiestBinnenland.Checked = False
                lgs_SporterBuitenlandGage.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_SporterBuitenland_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chk_SporterBuitenland_Leave(sender As Object, e As EventArgs) Handles chk_SporterBuitenland.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If Convert.ToInt32(chk_SporterBuitenland.Checked) <> ConvertToInt32(Emp(79)) AndAlso SlipCheck() Then
                If MessageBox.Show("U wijzigt BEROEPSSPORTER BUITENLAND terwijl er al salarisspecificaties zijn." & Environment.NewLine & "Bij wijziging van deze status adviseren wij een nieuwe werknemer te maken." & Environment.NewLine & "Wilt u deze wijziging doorzetten?", "Controle", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.No Then
                    ' On No the box is restored to the stored Emp(79), and Exit Sub skips
                    ' the insurance notice.
                    chk_SporterBuitenland.Checked = ConvertToInt32(Emp(79)) <> 0
                    Exit Sub
                End If
            End If
            ' This only informs the user. Unlike the foreign-artist path, no deduction settings in
            ' Emp are changed here.
            If chk_SporterBuitenland.Checked Then
                MessageBox.Show("De beroepssporter met een overeenkomst van korte duur is in principe niet verzekerd voor de werknemersverzekeringen WE/WA/ZFW/WAO. " & Environment.NewLine & "U dient dit zelf uit te schakelen via de tab INSTELLINGEN.", "Controle", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_SporterBuitenland_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lst_BijzondereCategorien_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_BijzondereCategorien.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0
            If FormLoad Then Exit Sub
            ' Index 0 is the default choice, so only a move to any other entry triggers the
            ' warning. The FormLoad guard keeps loading a stored choice silent.
            If lst_BijzondereCategorien.SelectedIndex > 0 Then
                MessageBox.Show("Let op: wijzigt u deze instelling niet te lichtvaardig." & Environment.NewLine & "Standaard is 'niet van toepassing' goed." & Environment.NewLine & "Dit geldt ook voor vroegere arbeid en pensioenuitkeringen en 65+ers en DGA." & Environment.NewLine & "Als u dit wijzigt dan wordt minder loonheffing ingehouden en dient u zeker te zijn dat uw keuze correct is." & Environment.NewLine & Environment.NewLine & "Opmerking: Deze instelling gaat NIET over werknemersverzekeringen.", "Bijzondere categoriën voor de loonheffing", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_BijzondereCategorien_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Ontslag_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Ontslag.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0
            ' Only index 1 sets VPCodeAard; choosing any other entry leaves its previous value in
            ' place.
            If lst_Ontslag.SelectedIndex = 1 Then
                VPCodeAard = 3
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_Ontslag_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub lst_TabelPeriode_Leave(sender As Object, e As EventArgs) Handles lst_TabelPeriode.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Stores the index as text. With no selection this writes "-1".
            Emp(90) = lst_TabelPeriode.SelectedIndex.ToString
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_TabelPeriode_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lst_TabelPeriode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_TabelPeriode.SelectedIndexChanged
        Dim txt As String = ""
        Try
            ErBnaam = ""
            Fase = 0
            ' Maps indexes 0 to 5 to the unit shown in the label. For example, index 2 gives
            ' "Schaalsalaris voltijd per 4wk". Any other index, such as -1, leaves txt empty and
            ' the label ends in "per ".
            If lst_TabelPeriode.SelectedIndex = 0 Then
                txt = "maand"
            ElseIf lst_TabelPeriode.SelectedIndex = 1 Then
                txt = "week"
            ElseIf lst_TabelPeriode.SelectedIndex = 2 Then
                txt = "4wk"
            ElseIf lst_TabelPeriode.SelectedIndex = 3 Then
                txt = "kw"
            ElseIf lst_TabelPeriode.SelectedIndex = 4 Then
                txt = "dag"
            ElseIf lst_TabelPeriode.SelectedIndex = 5 Then
                txt = "jaar"
            End If
            lbl_SchaalSalarisVolTijd.Text = "Schaalsalaris voltijd per " & txt
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_TabelPeriode_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_ReserveringPB_Leave(sender As Object, e As EventArgs) Handles lgs_ReserveringPB.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Stores the field's formatted text in Emp(93). Fase moves to 4 only after the
            ' assignment succeeds, so an error in it is reported at phase 0.
            Emp(93) = lgs_ReserveringPB.GetalAsFormatted
            Fase = 4
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_ReserveringPB_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_LoonDagenWeek_Leave(sender As Object, e As EventArgs) Handles lgs_LoonDagenWeek.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Values above 5 are rejected. The message is shown and focus returns to the field,
            ' and Emp(92) keeps its old value; otherwise the formatted number is stored.
            If lgs_LoonDagenWeek.GetalAsInteger > 5 Then
                MessageBox.Show("Aantal dagen is 0, 1, 2, 3 ,4 of 5", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_LoonDagenWeek.Select()
            Else
                Emp(92) = lgs_LoonDagenWeek.GetalAsFormatted
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_LoonDagenWeek_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonCodes_Click(sender As Object, e As EventArgs) Handles lst_LoonCodes.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' A click with no selected item does nothing. Otherwise the amount box is cleared, and
            ' it is filled with the code's default amount and focused only when
            ' CheckIfLoonCodeGebruikt returns False.
            If lst_LoonCodes.SelectedIndex <> -1 Then
                lgs_LoonCodeBedrag.Reset()
                If CheckIfLoonCodeGebruikt() = False Then
                    lgs_LoonCodeBedrag.AddValue(GetDefaultBedrag())
                    lgs_LoonCodeBedrag.Select()
                End If
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_LoonCodes_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonCodes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_LoonCodes.KeyPress
        Try
            Fase = 0
            ErBnaam = ""
            ' Builds the typed wage code one digit at a time in getypteLoonCode; KeyUp consumes
            ' it. Non-digit keys are ignored and do not clear the buffer.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                getypteLoonCode += e.KeyChar
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_LoonCodes_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonCodes_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_LoonCodes.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            ' Clearing the selection on every key release undoes the list box's own
            ' keystroke-based item jumping, so only the three-digit lookup below selects an item.
            lst_LoonCodes.SelectedIndex = -1
            If getypteLoonCode.Length = 3 Then
                ' Val turns the three digits into a number, and only codes from 99 to 200
                ' inclusive are looked up. For example, "125" gives 125 and is searched, while
                ' "098" gives 98 and is not.
                If Val(getypteLoonCode) >= 99 And Val(getypteLoonCode) < 201 Then
                    For i As Integer = 0 To lst_LoonCodes.Items.Count - 1
                        ' Items are matched on their first three characters. The loop does not
                        ' stop at a match, so if several items share a prefix, the last one stays
                        ' selected and the default amount is set once per match.
                        If lst_LoonCodes.Items(i).ToString.Substring(0, 3) = getypteLoonCode Then
                            lst_LoonCodes.SelectedIndex = i
                            lgs_LoonCodeBedrag.AddValue(GetDefaultBedrag())
                            lgs_LoonCodeBedrag.Select()
                        End If
                    Next
                End If
                ' Runs after three digits whether or not an item was found. Unlike the Click path,
                ' the amount box is not reset first and the default amount is filled before this
                ' check.
                CheckIfLoonCodeGebruikt()
                ' Clearing the buffer after three digits means the next keystroke starts a new
                ' code even when the lookup failed.
                getypteLoonCode = ""
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_LoonCodes_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub lst_TabelKleur_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_TabelKleur.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0
            ' Without this guard, setting the list from stored data during load would write the
            ' same index straight back into Emp(68).
            If FormLoad Then Exit Sub
            Emp(68) = lst_TabelKleur.SelectedIndex.ToString
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_TabelKleur_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonHeffingTijdvak1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_LoonHeffingTijdvak1.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0
            ' Index 0 resets the period amount field with Reset(False), while indexes 1 and 2 set
            ' WerknemerGeneral.TG to 1 and 0. Any other index changes nothing.
            If lst_LoonHeffingTijdvak1.SelectedIndex = 0 Then
                lgs_LoonHeffingTijdvak1.Reset(False)
            ElseIf lst_LoonHeffingTijdvak1.SelectedIndex = 1 Then
                WerknemerGeneral.TG = 1
            ElseIf lst_LoonHeffingTijdvak1.SelectedIndex = 2 Then
                WerknemerGeneral.TG = 0
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_LoonHeffingTijdvak1_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub


End Class
