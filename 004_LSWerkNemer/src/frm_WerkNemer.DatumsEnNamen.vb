' Handles the date and name fields of the employee record form. Leave handlers check each date,
' store accepted values in fixed slots of the shared Emp array (10 for birth date, 44 for
' historical start date) and warn when a change touches earlier bookings or pension filings. A
' birth-date change recomputes the age in lblLeeftijd and which generation pact options show per
' sector; the end-of-employment handler later reads that age. Name fields are capitalised, trimmed
' and fitted to a fixed width, and surname, first-name and initials changes rewrite this
' employee's line in EmpDex. Each handler clears ErBnaam and Fase and reports exceptions through
' ErModule and ErPres.
Imports System.IO
Imports SelnoDor

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    REM ----------------------------------------------------------------------------------
    REM  Loonheffingsjaar en Tarief
    REM ----------------------------------------------------------------------------------

    Private Sub lst_LoonHeffingTijdvak2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_LoonHeffingTijdvak2.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0
            ' Index 0 resets the paired lgs_LoonHeffingTijdvak2 box, index 1 sets TG to 1 and
            ' index 2 sets TG to 0. Any other index, including -1 for no selection, leaves TG
            ' unchanged.
            If lst_LoonHeffingTijdvak2.SelectedIndex = 0 Then
                lgs_LoonHeffingTijdvak2.Reset(False)

            ElseIf lst_LoonHeffingTijdvak2.SelectedIndex = 1 Then
                TG = 1
            ElseIf lst_LoonHeffingTijdvak2.SelectedIndex = 2 Then
                TG = 0
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_LoonHeffingTijdvak2_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Works the same way as the handler for list 2, but writes the same shared TG, so whichever of
    ''' the two lists changed last decides its value.
    ''' </summary>
    Private Sub lst_LoonHeffingTijdvak3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_LoonHeffingTijdvak3.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0
            If lst_LoonHeffingTijdvak3.SelectedIndex = 0 Then
                lgs_LoonHeffingTijdvak3.Reset(False)
            ElseIf lst_LoonHeffingTijdvak3.SelectedIndex = 1 Then
                TG = 1
            ElseIf lst_LoonHeffingTijdvak3.SelectedIndex = 2 Then
                TG = 0
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_LoonHeffingTijdvak3_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    REM ----------------------------------------------------------------------------------
    REM  Geboortedatum
    REM ----------------------------------------------------------------------------------
    Private Sub lgs_GeboorteDatum_Leave(sender As Object, e As EventArgs) Handles lgs_GeboorteDatum.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' An empty box skips checking and storing, but AwfKeuze at the end still runs.
            If Not lgs_GeboorteDatum.IsEmpty Then
                ' Years before 1900 and from the current year on are rejected here. The year is taken
                ' from the local clock.
                If lgs_GeboorteDatum.DatumAsJaar < 1900 Then
                    MessageBox.Show("Werknemer kan niet geboren zijn voor 1900.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' After a rejection the box is reset and refocused, but execution goes on, so
                    ' the change check and the store into Emp(10) below use whatever the reset box
                    ' now returns.
                    lgs_GeboorteDatum.Reset(False)
                    lgs_GeboorteDatum.Focus()
                ElseIf lgs_GeboorteDatum.DatumAsJaar >= Now.Year Then
                    MessageBox.Show("Werknemer kan niet geboren zijn in dit jaar.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_GeboorteDatum.Reset(False)
                    lgs_GeboorteDatum.Focus()
                End If
                REM Controle of geboortedatum in stamkaart wordt veranderd (nadat werknemer in gebruik) en dan ook datum in loonkaart opnemen
                If lgs_GeboorteDatum.DatumAsForFile <> Emp(10) Then
                    ' The warning appears only when the employee's SL data file already exists
                    ' under Pad\WgNr\, named WgNr & "SL" & EmpNr & ".dat". For an employee without
                    ' that file the change passes silently.
                    If File.Exists(Pad & WgNr & "\" & WgNr & "SL" & EmpNr & ".dat") Then
                        Messbody = "U wijzigt de geboortedatum. " &
                                    "Houdt u rekening mee dat als u al boekingen of zelfs pensioenaangiften heeft gedaan u deze overnieuw moet doen. "
                        MessageBox.Show(Messbody, "Geboortedatum", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
                ' The store must come before GeneratiepactPercentages, because that method
                ' computes the age from Emp(10).
                Emp(10) = lgs_GeboorteDatum.DatumAsForFile
                GeneratiepactPercentages()
            End If
            ' AwfKeuze runs on every leave, including when the box is empty.
            AwfKeuze()
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_GeboorteDatum_Leave"
            ErPres()
        End Try
    End Sub
    Private Sub GeneratiepactPercentages()

        ' While StatusImport is set nothing below runs, so the age label and the pact options keep
        ' their previous state.
        If StatusImport Then Exit Sub

        ' In a .NET custom format the "/" stands for the culture's date separator, so the exact
        ' string passed to LeeftijdOpDatum follows the regional settings.
        Dim vandaag As String = Date.Now.ToString("dd/MM/yy")
        ' The age goes into the label as text. It is read back as an integer below and through Val
        ' in lgs_DatumUitDienst_Leave, so the label is the only carrier of the age.
        lblLeeftijd.Text = LeeftijdOpDatum(Emp(10), vandaag).ToString
        grpGenPact.Text = "Generatiepact"

        ' Every option is hidden first so each call starts from a clean state, and only those that
        ' fit the current age and sector are shown again.
        grpGenPact.Visible = False
        rdbGPnvt.Visible = False
        rdbGP80.Visible = False
        rdbGP70.Visible = False
        rdbGP60.Visible = False
        rdbGP8085100.Visible = False

        Dim leeftijd As Integer = Convert.ToInt32(lblLeeftijd.Text)
        ' Below 59 everything stays hidden.
        If leeftijd >= 59 Then
            ' Lr2020 depends on WG(25) starting with "1991", not on the sector. The sector flags
            ' compare SectorID as three-character strings.
            Dim Lr2020 As Boolean = WG(25).StartsWith("1991")
            Dim Pfs As Boolean = SectorID = "009"
            Dim Sai As Boolean = SectorID = "010"
            Dim Ziekenhuizen As Boolean = SectorID = "015"
            Dim Metalec As Boolean = SectorID = "053"
            Dim Kunststof As Boolean = SectorID = "056"
            Dim Sgbu As Boolean = SectorID = "011" Or SectorID = "012"
            Dim showGroepspensioen As Boolean = True
            ' From 59 on, sectors 011 and 012 always get the 80, 70 and 60 options, whatever the
            ' branch below adds.
            If leeftijd >= 59 Then
                If Sgbu Then
                    rdbGP80.Visible = True
                    rdbGP70.Visible = True
                    rdbGP60.Visible = True
                End If
            End If
            REM en dan nu per SectorID,
            REM bij pfs 60 status quo, maar daarna de 2 andere


            If leeftijd >= 60 Then
                If Lr2020 Then
                    rdbGP8085100.Visible = True
                ElseIf Pfs Then '3a
                    grpGenPact.Visible = True '3a status quo
                    rdbGP80.Visible = True
                    rdbGP8085100.Visible = True
                ElseIf Sai Then
                    rdbGP80.Visible = True
                    rdbGP70.Visible = True
                    rdbGP8085100.Visible = True
                ElseIf Ziekenhuizen Then
                    grpGenPact.Text = "Seniorenregeling"
                    rdbGP70.Text = "95-100-100"
                    rdbGP80.Visible = True
                    rdbGP70.Visible = True
                    rdbGP8085100.Visible = True
                ElseIf Metalec Then
                    rdbGP80.Visible = True
                    rdbGP8085100.Visible = True
                ElseIf Kunststof Then
                    rdbGP80.Visible = True
                    rdbGP8085100.Visible = True
                End If
            Else
                ' At exactly 59 the group and the not-applicable option show only for sectors 011
                ' and 012. For example, age 59 in sector 056 shows nothing, and age 60 in sector
                ' 056 shows GP80, GP8085100, rdbGPnvt and the group.
                showGroepspensioen = Sgbu
            End If

            rdbGPnvt.Visible = showGroepspensioen
            grpGenPact.Visible = showGroepspensioen
        End If
    End Sub
    Private Sub lgs_HistorischInDienst_Leave(sender As Object, e As EventArgs) Handles lgs_HistorischInDienst.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' An empty box leaves Emp(44) untouched.
            If lgs_HistorischInDienst.IsEmpty Then Exit Sub
            If lgs_HistorischInDienst.DatumAsJaar < 1900 Then
                MessageBox.Show("Jaartal kan niet voor 1900 liggen.", "Controle Historische datum in dienst", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Select only refocuses the box. The value is still stored in Emp(44) below.
                lgs_HistorischInDienst.Select()
            ElseIf lgs_HistorischInDienst.DatumAsJaar > (Integer.Parse(instellingen.boekJaar) + 1) Then
                MessageBox.Show("Jaartal klopt niet.", "Controle Historische datum in dienst", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_HistorischInDienst.Select()
            End If
            Emp(44) = lgs_HistorischInDienst.DatumAsForFile
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_HistorischInDienst_Leave"
            ErPres()
        End Try
    End Sub
    REM ----------------------------------------------------------------------------------
    REM  Datum uit dienst
    REM ----------------------------------------------------------------------------------

    Private Sub lgs_DatumUitDienst_Enter(sender As Object, e As EventArgs) Handles lgs_DatumUitDienst.Enter
        ' Keeps the text from before editing. Leave compares against it to detect a change and
        ' puts it back when the user answers No.
        OudeDUD = lgs_DatumUitDienst.Text
    End Sub
    Private Sub lgs_DatumUitDienst_Leave(sender As Object, e As EventArgs) Handles lgs_DatumUitDienst.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' An empty box skips all checks, including the AWf warning.
            If lgs_DatumUitDienst.IsEmpty Then Exit Sub

            ' The lower bound here is 1990, unlike the 1900 used for the other dates.
            If lgs_DatumUitDienst.DatumAsJaar < 1990 Then
                MessageBox.Show("Het jaar van deze datum klopt niet.", "Datum uit dienst", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_DatumUitDienst.Select()
            ElseIf Not lgs_DatumInDienst.IsEmpty Then
                ' A True result is treated as a breach of the on-or-after rule against the start
                ' date, so an end date equal to the start date passes.
                If lgs_DatumUitDienst.ControleOpDatum(lgs_DatumInDienst.DatumAsDate,
                                                         SelnoDorDateBox.CheckOpties.DatumGelijkOfNadatum) Then
                    MessageBox.Show("Datum uit dienst moet zijn op of na datum in dienst. Vul anders 00/00/0000 in.",
                                    "Datum uit dienst",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_DatumUitDienst.Select()
                End If
            End If
            ' IsDate rejects "00-00-0000", so this block runs only when a real date was present on
            ' Enter.
            If IsDate(OudeDUD) Then 'geen 00-00-0000
                ' Character 21 (index 20) of Emp(58) marks, with "1", that an end date was already
                ' included in the wage declaration. Substring throws if Emp(58) is shorter than 21
                ' characters, which lands in the Catch.
                Dim eindeVanZelf As String = Emp(58).Substring(20, 1)
                If eindeVanZelf = "1" Then
                    ' Clearing the date and changing it to another date get different warnings.
                    ' Both default to No (Button2), and No restores OudeDUD.
                    If lgs_DatumUitDienst.Text = "00-00-0000" Then 'zelf verwijderen
                        If MessageBox.Show("Voor deze werknemer is een datum uit dienst in de loonaangifte opgenomen." & Environment.NewLine &
                                       "Als u dit ontslag nu ongedaan maakt dan zal LogiSal dat corrigeren in de loonaangifte." & Environment.NewLine &
                                       "En moet u pensioenaangiften (waar deze datum in zit) zelf overnieuw samenstellen en aangeven." & Environment.NewLine &
                                       "Wilt u dit echt wijzigen?", "Datum uit dienst",
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            lgs_DatumUitDienst.Text = OudeDUD
                        End If
                    Else
                        If lgs_DatumUitDienst.Text <> OudeDUD Then 'gewijzigd
                            If MessageBox.Show("Voor deze werknemer is al een (andere) datum uit dienst in de loonaangifte opgenomen." & Environment.NewLine &
                                       "Als deze werknemer echt (even) uit dienst is geweeest dan dient u een 2e contract (nieuw dienstverband) te maken." & Environment.NewLine &
                                       "Als u deze wijziging doorzet dan regelt LogiSal indien nodig een loonaangifte-correctie en geeft eventuele ontbrekende tijdvakken alsnog aan." & Environment.NewLine &
                                       "U moet zelf wel de pensioenaangiften waarin deze datum zit overnieuw samenstellen en aangeven." & Environment.NewLine &
                                       "Wilt u dit echt wijzigen?", "Datum uit dienst",
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                lgs_DatumUitDienst.Text = OudeDUD
                            End If
                        End If
                    End If
                End If
            End If

            REM VerlagingAwf
            If lgs_DatumUitDienst.Text <> "00-00-0000" Then

                ' Warns only when the AWf label contains "LAGE" in any case, the contract is not
                ' "83 BBL" and the age is above 21. Val gives 0 for an empty or non-numeric label,
                ' which skips the warning.
                If InStr(lblAwfFVH.Text.ToUpper, "LAGE") > 0 Then
                    If cbo_AardArbVerh.Text <> "83 BBL" Then
                        If Val(lblLeeftijd.Text) > 21 Then
                            ' Emp(14) is used as the start date. AddMonths clamps to the last day
                            ' of the month, so a start on the 31st two months before a 30-day
                            ' month gives the 30th.
                            Dim tweemndLater As Date = CDatum(Emp(14), "00/00/0000").AddMonths(2)
                            ' The comparison is strict, so an end date exactly two months after
                            ' the start gives no warning.
                            If CDatum(lgs_DatumUitDienst.Text, "00/00/0000") < tweemndLater Then
                                MessageBox.Show("Uit dienst binnen 2 maanden en AWf-laag is toegepast. Als dit geen jongere onder urengrens is dan dient u de boeking te herzien. Dat kan via Berekenen > Historie", "AWf herziening", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    End If
                End If

            End If

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_DatumUitDienst_Leave"
            ErPres()
        End Try

    End Sub

    REM ----------------------------------------------------------------------------------
    REM  Namen
    REM ----------------------------------------------------------------------------------
    Private Sub txt_AchterNaam_Enter(sender As Object, e As EventArgs) Handles txt_AchterNaam.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' BeginInvoke defers SelectAll until Enter handling has finished, so the full text
            ' stays selected even when focus arrives by a mouse click, which would otherwise place
            ' the caret.
            Me.BeginInvoke(New Action(Sub() txt_AchterNaam.SelectAll()))
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_AchterNaam_Enter"
            ErPres()
        End Try
    End Sub
    Private Sub txt_AchterNaam_GotFocus(sender As Object, e As EventArgs) Handles txt_AchterNaam.GotFocus
        Try
            ErBnaam = ""
            Fase = 0
            ' Keeps the surname as it was on focus so Leave can tell whether the index needs
            ' rewriting.
            achterNaam = txt_AchterNaam.Text
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_AchterNaam_GotFocus"
            ErPres()
        End Try
    End Sub
    Private Sub txt_AchterNaam_Leave(sender As Object, e As EventArgs) Handles txt_AchterNaam.Leave
        Dim Lengte As Integer
        Try
            ErBnaam = ""
            Fase = 0
            If txt_AchterNaam.Text = "" Then
                MessageBox.Show("U heeft bovenin nog geen achternaam ingevoerd.", "Waarschuwing", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Only the first character is uppercased and the rest is kept. A leading space
                ' stays a space, so nothing visibly changes then.
                txt_AchterNaam.Text = txt_AchterNaam.Text.Substring(0, 1).ToUpper & txt_AchterNaam.Text.Substring(1)   'eerste vergroot
            End If
            ' The shared TC gets the trimmed surname cut to 35 characters and right-padded to
            ' exactly 35; a 6-letter name becomes that name plus 29 spaces. The text box itself is
            ' not padded.
            TC = txt_AchterNaam.Text.Trim
            Lengte = 35 : If TC.Length > Lengte Then TC = TC.Substring(0, Lengte)
            TC = TC.PadRight(Lengte)                                           'vult aan
            ' The comparison runs after capitalisation, so changing only the case of the first
            ' letter also counts as a change.
            If txt_AchterNaam.Text <> achterNaam Then

                'Ga naar de index en verander de naam
                NieuweEmployeeInIndex()

            End If

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_AchterNaam_Leave"
            ErPres()
        End Try
    End Sub
    Private Sub NieuweEmployeeInIndex()     ' verwerkt een nieuwe Employee in de index
        Dim vondst As Boolean = False
        Dim regelnr As Integer

        Try
            ErBnaam = ""
            Fase = 0
            ' A linear scan of EmpDex from 1 to EmpLaatste (slot 0 is never checked) that matches
            ' the first four characters against EmpNr; the first hit wins. A line shorter than
            ' four characters throws into the Catch.
            For I As Integer = 1 To EmpLaatste
                If EmpDex(I).Substring(0, 4) = EmpNr Then
                    regelnr = I
                    vondst = True
                    Exit For
                End If
            Next

            If Not vondst Then
                MessageBox.Show("Werknemernummer niet gevonden", "Fout", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The whole line is rebuilt by CreateEmpDexRegel, then the full index is written
                ' by SchrijfEmpDex, and only when a match was found.
                EmpDex(regelnr) = CreateEmpDexRegel()
                SchrijfEmpDex()
            End If

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-NieuweEmployeeInIndex"
            ErPres()
        End Try
    End Sub
    Private Sub txt_VoorNaam_Enter(sender As Object, e As EventArgs) Handles txt_VoorNaam.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(New Action(Sub() txt_VoorNaam.SelectAll()))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_VoorNaam_Enter"
            ErPres()
        End Try
    End Sub
    Private Sub txt_VoorNaam_Leave(sender As Object, e As EventArgs) Handles txt_VoorNaam.Leave
        Dim R As String
        Dim Lengte As Integer
        Try
            ErBnaam = ""
            Fase = 0
            ' The Trim test keeps whitespace-only input from being capitalised. That input then
            ' becomes 35 spaces below.
            If txt_VoorNaam.Text.Trim.Length > 0 Then
                txt_VoorNaam.Text = txt_VoorNaam.Text.Substring(0, 1).ToUpper & txt_VoorNaam.Text.Substring(1)     'eerste vergroot
            End If
            R = txt_VoorNaam.Text.Trim
            Lengte = 35 : If R.Length > Lengte Then R = R.Substring(0, Lengte)
            R = R.PadRight(Lengte) '                               'vult aan
            ' Unlike the surname, the padded value is written back, so this box always ends up
            ' holding exactly 35 characters.
            txt_VoorNaam.Text = R
            ' The index is rewritten on every leave, with no check for a change.
            NieuweEmployeeInIndex()

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_VoorNaam_Leave"
            ErPres()
        End Try
    End Sub
    Private Sub txt_GeboorteNaam_Enter(sender As Object, e As EventArgs) Handles txt_GeboorteNaam.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(New Action(Sub() txt_GeboorteNaam.SelectAll()))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_GeboorteNaam_Enter"
            ErPres()
        End Try
    End Sub
    Private Sub txt_GeboorteNaam_Leave(sender As Object, e As EventArgs) Handles txt_GeboorteNaam.Leave
        Dim R As String
        Dim Lengte As Integer
        Try
            ErBnaam = ""
            Fase = 0
            ' Whitespace-only input leaves the box as it is and stores nothing.
            If txt_GeboorteNaam.Text.Trim.Length = 0 Then Exit Sub
            txt_GeboorteNaam.Text = txt_GeboorteNaam.Text.Substring(0, 1).ToUpper & txt_GeboorteNaam.Text.Substring(1)     'eerste vergroot
            R = txt_GeboorteNaam.Text.Trim
            Lengte = 35 : If R.Length > Lengte Then R = R.Substring(0, Lengte)
            R = R.PadRight(Lengte) '                               'vult aan
            txt_GeboorteNaam.Text = R
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_GeboorteNaam_Leave"
            ErPres()
        End Try
    End Sub
    Private Sub txt_GeboorteNaamVoorVoegsel_Enter(sender As Object, e As EventArgs) Handles txt_GeboorteNaamVoorVoegsel.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(New Action(Sub() txt_GeboorteNaamVoorVoegsel.SelectAll()))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_GeboorteNaamVoorVoegsel_Enter"
            ErPres()
        End Try
    End Sub
    Private Sub txt_GeboorteNaamVoorVoegsel_Leave(sender As Object, e As EventArgs) Handles txt_GeboorteNaamVoorVoegsel.Leave
        Dim R As String
        Dim Lengte As Integer
        Try
            ErBnaam = ""
            Fase = 0
            ' A prefix is not capitalised. Only a fully empty box exits, so whitespace-only input
            ' becomes 35 spaces.
            If txt_GeboorteNaamVoorVoegsel.Text = "" Then Exit Sub 'geen eerste verkleinen . . 
            R = txt_GeboorteNaamVoorVoegsel.Text.Trim
            Lengte = 35 : If R.Length > Lengte Then R = R.Substring(0, Lengte)
            R = R.PadRight(Lengte) '                               'vult aan
            txt_GeboorteNaamVoorVoegsel.Text = R
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_GeboorteNaamVoorVoegsel_Leave"
            ErPres()
        End Try
    End Sub
    Private Sub txt_VoorLetters_Enter(sender As Object, e As EventArgs) Handles txt_VoorLetters.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(New Action(Sub() txt_VoorLetters.SelectAll()))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_VoorLetters_Enter"
            ErPres()
        End Try
    End Sub
    Private Sub txt_VoorLetters_GotFocus(sender As Object, e As EventArgs) Handles txt_VoorLetters.GotFocus
        Try
            ErBnaam = ""
            Fase = 0
            ' Keeps the initials as they were on focus for the change check in Leave.
            voorLetters = txt_VoorLetters.Text
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_VoorLetters_GotFocus"
            ErPres()
        End Try
    End Sub
    Private Sub txt_VoorLetters_Leave(sender As Object, e As EventArgs) Handles txt_VoorLetters.Leave
        Dim R As String
        Dim Lengte As Integer
        Try

            ErBnaam = ""
            Fase = 0
            ' An empty box exits before the index step, so clearing the initials does not update
            ' EmpDex.
            If txt_VoorLetters.Text = "" Then Exit Sub '  dan niet eerste weer verkleinen . . 
            txt_VoorLetters.Text = txt_VoorLetters.Text.Substring(0, 1).ToUpper & txt_VoorLetters.Text.Substring(1)     'eerste vergroot
            R = txt_VoorLetters.Text.Trim
            ' Initials are fitted to 10 characters; 11 letters are cut to the first 10 and 3
            ' letters get 7 trailing spaces.
            Lengte = 10 : If R.Length > Lengte Then R = R.Substring(0, Lengte)
            R = R.PadRight(Lengte) '                               'vult aan
            txt_VoorLetters.Text = R
            ' The padded text is compared with the value from focus. A first visit to unpadded
            ' stored initials therefore counts as a change and rewrites the index, while a later
            ' visit without edits does not.
            If txt_VoorLetters.Text <> voorLetters Then
                NieuweEmployeeInIndex()
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_VoorLetters_Leave"
            ErPres()
        End Try

    End Sub

    REM ----------------------------------------------------------------------------------
    REM  Printen
    REM ----------------------------------------------------------------------------------
    Private Sub cmd_MsvPrint_Click(sender As Object, e As EventArgs) Handles cmd_MsvPrint.Click
        Dim gegevens As StamKaartGegevens

        Try
            ErBnaam = ""
            Fase = 0

            ' If the checks fail, the method exits before the buttons are disabled, so they stay
            ' enabled.
            If Not EmployeeChecks() Then Exit Sub
            ' The buttons are turned off during saving and printing, and turned back on both after
            ' success and in the Catch.
            KnoppenUit()
            ' The employee is saved first (form to array, array to file, then the description), so
            ' the printout matches what is stored.
            EmployeeToArray()
            EmployeeToFile()
            SaveOmschrijvingToFile()

            With gegevens
                ' The name is surname, initials and prefix joined by spaces. The outer Trim
                ' removes the edge spaces left by empty parts, but an empty middle part leaves a
                ' double space.
                .naamWn = (txt_AchterNaam.Text.Trim & " " & txt_VoorLetters.Text.Trim & " " & txt_VoorVoegsel.Text.Trim).Trim
                ' SelectedItem is Nothing when no item is chosen, and ToString on it throws. The
                ' Catch then restores the buttons and reports the error.
                .dienstVerband = cbo_AardArbVerh.SelectedItem.ToString
                .invloedVerzekeringsPlicht = cbo_InvloedVerzekeringsPlicht.SelectedItem.ToString
                .caoCode = cbo_Cao.Text
                ' The loonheffingskorting setting is turned into a Ja/Nee value by ConvertToJaNee
                ' and stored as text.
                .loonHeffingsKorting = ConvertToJaNee(GetLoonheffingsKorting()).ToString
                .tabelPeriode = lst_TabelPeriode.SelectedItem.ToString


                Dim PrtMel As New frm_PrintWerknemer()
                PrtMel.PrintOnderdeel = frm_PrintWerknemer.Onderdeel.PrintMeldingSocialeVerz
                PrtMel.PrintGegevens = gegevens
                PrtMel.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here explicitly after the dialog returns.
                PrtMel.Dispose()

            End With
            KnoppenAan()
        Catch ex As Exception
            KnoppenAan()
            ErModule = "Emp-frm_Werknemer-cmd_MsvPrint_Click"
            ErPres()
        End Try
    End Sub
End Class
