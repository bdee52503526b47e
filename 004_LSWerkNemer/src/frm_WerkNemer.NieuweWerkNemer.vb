' Moves one employee's data between the fixed-position string array Emp and the form controls,
' fills in defaults for a new employee, and saves the record before leaving the form.
' EmployeeToForm runs NieuweWerkNemerActions first when NweEmp is set and then fills every tab, so
' defaults written into Emp appear on screen. EmployeeReserveringenToArray packs the reservation
' controls for slot VorigeReservering back into a 24-character entry at Emp(110 + slot), the same
' layout the new-employee defaults write. WG is read in 30-element blocks by both the DGA check
' and SetInhoudingenWG. The class-level Oude is shared scratch space, and every method reports a
' caught exception by setting ErModule and calling ErPres.
Imports SelnoDor

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

#Region "Local Variables"

#End Region

    ''' <summary>
    ''' Builds the 24-character reservation entry for slot VorigeReservering and writes it to TydEmp
    ''' and Emp at index 110 + slot. The entry holds three J/N flags from the three checkboxes in
    ''' order, a 2-character wage-code index, a 12-character amount field and a 7-character begin
    ''' value.
    ''' </summary>
    Private Sub EmployeeReserveringenToArray()
        Try
            Dim maxToegevoegd As Integer
            Dim tydST As String

            ErBnaam = ""
            Fase = 0

            If chk_ReserveringToepassen.Checked Then
                tydST = "J"
            Else
                tydST = "N"
            End If
            If chk_ReserveringPrinten.Checked Then
                tydST += "J"
            Else
                tydST += "N"
            End If
            If chk_ReserveringVrijval.Checked Then
                tydST += "J"
            Else
                tydST += "N"
            End If
            If lst_LoonCodeBouwL.SelectedIndex = 0 Then
                tydST = tydST & "  "
            Else
                ' List entry 0 means no wage code and gives two spaces. Entry n stores n - 1 as
                ' two digits, so index 4 gives "03". A result of 100 or more would need three
                ' digits and falls back to two spaces.
                Oude = CStr(lst_LoonCodeBouwL.SelectedIndex - 1)
                If Oude.Length < 2 Then Oude = "0" + Oude
                If Oude.Length = 2 Then tydST = tydST + Oude Else tydST = tydST + "  "
            End If

            ' Field 9 of the reservation master row chooses the amount layout. Types 11 to 15 put
            ' five zeros first and then the amount in cents as 7 digits. All other types put the
            ' amount in the first 5 digits, followed by seven zeros. Example: 8.33 becomes 833 and
            ' is padded to "000000833". The 5-digit form keeps "00833" and the 7-digit form keeps
            ' "0000833". Any digits beyond the field width are cut off from the left.
            maxToegevoegd = ConvertToInt32(Val(ResStam(VorigeReservering, 9)))
            If maxToegevoegd >= 11 And maxToegevoegd <= 15 Then
                Oude = "000000" & CStr(Math.Round(lgs_ReserveringPB.GetalAsDouble * 100.0, 0))
                tydST = tydST & "00000" & Oude.Substring(Oude.Length - 7, 7)
            Else
                Oude = "000000" & CStr(Math.Round(lgs_ReserveringPB.GetalAsDouble * 100.0, 0))
                ' For types above 15, when the chk_ReserveringOpbouw box is unchecked, the 5-digit
                ' amount is forced to "00999" whatever was entered.
                If Val(ResStam(VorigeReservering, 9)) > 15.0 And Not chk_ReserveringOpbouw.Checked Then
                    Oude = "00999"
                End If
                tydST = tydST & Oude.Substring(Oude.Length - 5, 5) & "0000000"
            End If

            Dim grensBegin As String = lgs_ReserveringBegin.GetalAsFormatted
            ' In Visual Basic a string compared with Nothing also matches the empty string, so a
            ' blank begin value is stored as zero.
            If grensBegin <> Nothing Then
                ' A negative value is stored as cents with a trailing minus. "-12.50" loses its
                ' first character, becomes "1250-", and after padding its last 7 characters,
                ' "001250-", are kept. Dropping the first character assumes the minus sign comes
                ' first.
                If grensBegin.IndexOf("-") <> -1 Then
                    grensBegin = grensBegin.Substring(1, grensBegin.Length - 1)
                    grensBegin = Math.Round(Val(grensBegin) * 100.0, 0) & "-"
                Else
                    grensBegin = Convert.ToString(Math.Round(Val(grensBegin) * 100.0, 0))
                End If
            Else
                grensBegin = "0"
            End If
            grensBegin = "000000" & grensBegin
            tydST = tydST & grensBegin.Substring(grensBegin.Length - 7, 7)
            ' Both arrays get the same string, so TydEmp and Emp stay in step for this slot.
            TydEmp(110 + VorigeReservering) = tydST
            Emp(110 + VorigeReservering) = tydST
        Catch ex As Exception
            ErModule = "Empl - frm_Werknemer - EmployeeReserveringenToArray"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' When NweEmp is set, the new-employee defaults are written into Emp before any tab is filled,
    ''' so the tabs show them.
    ''' </summary>
    Private Sub EmployeeToForm()
        Try
            ErBnaam = ""
            Fase = 0

            Fase = 2
            If NweEmp Then
                NieuweWerkNemerActions()
            End If
            Fase = 4
            lbl_WerkNemerNummer.Text = "Nr. " & EmpNr

            '' --- TAB ALGEMEEN
            SetTabAlgemeen()

            '' --- TAB BANKEN
            SetTabBanken()

            '' --- TAB CAO
            Oude = "vanEmplToForm"
            ' The shared Oude holds the marker "vanEmplToForm" only while SetTabCao runs. It is
            ' cleared straight after, so later code does not see it.
            SetTabCao()
            Oude = ""

            '' --- TAB SOCIAAL & FISCAAL
            SetTabSociaal()
            SetTabFiscaal()

            '' --- TAB Subsidie
            SetTabSubsidie()

            '' --- TAB INSTELLING
            SetTabInstelling()

            '' --- TAB RESERVERING
            SetTabReservering()

            ' --- TAB EXTRA
            SetTabExtra()

            ' --- TAB LonenED
            SetTabLoonEd()

            ' AwfKeuze runs last, after every tab has been filled.
            AwfKeuze()

        Catch ex As Exception
            ErModule = "Empl - frm_Werknemer - EmployeeToForm"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes defaults for a new employee record into Emp. When ArbeidsVerhouding2 is set, it
    ''' instead prepares a further employment for an existing person: dates and reservation begin
    ''' values are cleared, and the name data is kept.
    ''' </summary>
    Private Sub NieuweWerkNemerActions()
        '
        Dim WGSerBeoogd As String = ""
        Dim lb As Integer
        Dim ub As Integer
        Dim TypeWG As Integer
        Dim DGAJa As Boolean
        '
        Try
            ErBnaam = ""
            Fase = 0
            ' Today's date as dd-mm-yyyy with day and month padded, e.g. 5 March gives "05-03-"
            ' followed by the year.
            Emp(211) = Date.Now.Day.ToString.PadLeft(2, "0"c) & "-" & Date.Now.Month.ToString.PadLeft(2, "0"c) & "-" & Date.Now.Year
            If Not ArbeidsVerhouding2 Then
                Emp(93) = WG(18)
            End If

            ' currentSector is read right after this call, so BepaalSector must run first.
            BepaalSector()

            If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw Then
                ' A default reservation entry is 24 characters: flags "JJJ", a blank two-character
                ' wage code and nineteen zeros for the amount and begin fields. This matches what
                ' EmployeeReserveringenToArray writes.
                Emp(111) = "JJJ" & "  " & "0000000000000000000"
                Emp(112) = "JJJ" & "  " & "0000000000000000000"
                Emp(114) = "JJJ" & "  " & "0000000000000000000"
            ElseIf currentSector = eSector.sectorSchoonmaak Then
                olpInformatie.beroepenCode = "651"
                olpInformatie.caoCode = "18"
                olpInformatie.olpCode = "WNE"
            End If
            ' Slots whose master row has J in field 7 get the default entry. Slots with J in field
            ' 29 then have their third flag set to J, which needs an entry of at least 3
            ' characters to be present already.
            For ub = 1 To 9
                If ResStam(ub, 7) = "J" Then Emp(110 + ub) = "JJJ" & "  " & "0000000000000000000"
            Next
            For Lb = 1 To 9
                If ResStam(Lb, 29) = "J" Then Emp(110 + Lb) = Emp(110 + Lb).Substring(0, 2) & "J" & Emp(110 + Lb).Substring(3)
            Next
            '
            If Not ArbeidsVerhouding2 Then
                Emp(45) = WG(25)
            End If

            Fase = 3
            If Not ArbeidsVerhouding2 Then
                Fase = 271
                lb = 0
                ' Finds the last block from 1 to 20 whose code field WG(i*30+22) is "WNSZVWV*".
                ' Only a match at positions 11 to 19 sets that 1-based position to "0" in Emp(94)
                ' and Emp(95).
                For i = 1 To 20
                    If WG(i * 30 + 22) = "WNSZVWV*" Then lb = i
                Next
                Fase = 272
                If lb > 10 And lb < 20 Then
                    Mid$(Emp(94), lb, 1) = "0"
                    Mid$(Emp(95), lb, 1) = "0"
                End If
            End If
            Emp(37) = EmpNr
            ' ArbeidsVerhouding2 is reset only here, so every earlier test in this method saw its
            ' original value.
            If ArbeidsVerhouding2 Then
                Emp(14) = "" : Emp(15) = "00-00-0000" : Emp(18) = "0" : Emp(19) = "00-00-0000" : Emp(44) = ""
                ArbeidsVerhouding2 = False
                For i = 111 To 119
                    ' Keeps the first 17 characters (flags, wage code and amount) and zeroes the
                    ' 7-character begin value of every reservation slot.
                    Emp(i) = Emp(i).Substring(0, 17) & "0000000"
                Next
                lgs_ReserveringBegin.AddValue("0.00")
                lgs_UrenWeek.AddValue(WG(18))
                lst_Ontslag.SelectedIndex = -1
                txt_AchterNaam.Text = Emp(1)
                ' Padding to at least 11 characters lets Substring(0, 10) succeed. txt_VoorLetters
                ' gets the first 10 characters and txt_VoorVoegsel gets the rest, trimmed.
                If Emp(2).Length < 11 Then Emp(2) = Emp(2) & Space(10)
                Fase = 6
                txt_VoorLetters.Text = Emp(2).Substring(0, 10).Trim
                If Emp(2).Length <= 10 Then
                    txt_VoorVoegsel.Text = ""
                Else
                    txt_VoorVoegsel.Text = Emp(2).Substring(10, Emp(2).Length - 10).Trim
                End If
                sociaalInformatie.Less = 0
                NieuweEmployeeInIndex()
                cmd_WebImport.Visible = False
            Else
                cmd_WebImport.Visible = True
                ' For this one office name, test values are written into Emp and the matching
                ' controls. Any other office only gets the first wage-tax period option selected.
                If instellingen.naamKantoor = "RENVOFEN" Then
                    Emp(1) = "Testnaam"
                    txt_AchterNaam.Text = Emp(1)
                    Emp(2) = "R"
                    txt_VoorLetters.Text = Emp(2)
                    Emp(3) = "Teststraat"
                    txt_Straat.Text = Emp(3)
                    Emp(4) = "1"
                    txt_HuisNummer.Text = Emp(4)
                    Emp(5) = "1234 AB"
                    txt_Postcode.Text = Emp(5)
                    Emp(6) = "Amsterdam"
                    txt_PlaatsNaam.Text = Emp(6)
                    '
                    Emp(9) = "12345672"
                    lgs_BsnNummer.AddValue(Emp(9))
                    Emp(10) = "01/01/1980"
                    lgs_GeboorteDatum.AddValue(Emp(10), False)
                    GeneratiepactPercentages()
                    Emp(14) = "01/01/2012"
                    lgs_DatumInDienst.AddValue(Emp(14), False)
                    Emp(60) = "1"
                    lst_LoonHeffingTijdvak1.SelectedIndex = 1
                    Emp(108) = "20000"
                    lgs_LoonLHVorigJaar.AddValue(Emp(108))
                    Emp(60) = "1"
                    Emp(11) = "0M"
                    cboContractDuur.SelectedIndex = 1
                    sociaalInformatie.contractDuur = 0

                    cboAoSchr.SelectedIndex = 1
                    sociaalInformatie.SchriftelijkeAO = 1

                    lgs_SchaalSalarisVoltijd.Text = "3000"
                    Emp(91) = "3000"
                Else
                    lst_LoonHeffingTijdvak1.SelectedIndex = 0
                End If
                If WG(21).Substring(0, 1) = "1" Then
                    Emp(90) = "2"
                    lst_TabelPeriode.SelectedIndex = 2
                End If

                ' Sets character 5 of Emp(58) to "1". The DGA branch below sets it back to "0".
                Emp(58) = VervangDeelString(Emp(58), 5, "1")
                TypeWG = 0
                Fase = 271
                ' A block coded "WNSZVWV*" with J in its flag field WG(i*30+21) sets DGAJa. A
                ' block coded "WNSZVW*" with J clears it again, so the second rule wins. In both
                ' scans only the last match counts, and block 20 is excluded by the range test.
                For Ub = 1 To 20
                    If WG(Ub * 30 + 22) = "WNSZVWV*" Then TypeWG = Ub
                Next
                Fase = 272
                If TypeWG > 0 And TypeWG < 20 AndAlso WG(TypeWG * 30 + 21) = "J" Then DGAJa = True
                TypeWG = 0
                For Ub = 1 To 20
                    If WG(Ub * 30 + 22) = "WNSZVW*" Then TypeWG = Ub
                Next
                If TypeWG > 0 And TypeWG < 20 AndAlso WG(TypeWG * 30 + 21) = "J" Then DGAJa = False
                If DGAJa Then
                    ' WG(52 + Ub*30) is the same code field as WG(i*30+22), covering blocks 1 to
                    ' 30. The result is a 30-character mask with "1" wherever the code is
                    ' "WNSZVWV*", and it is stored in Emp(95).
                    For Ub = 0 To 29
                        If WG(52 + Ub * 30) = "WNSZVWV*" Then
                            WGSerBeoogd = WGSerBeoogd & "1"
                        Else
                            WGSerBeoogd = WGSerBeoogd & "0"
                        End If
                    Next
                    Emp(94) = "111111111100000111111111111111"
                    Emp(95) = WGSerBeoogd
                    Emp(58) = VervangDeelString(Emp(58), 5, "0")
                    sociaalInformatie.invloedVerzekeringsPlicht = 3
                    sociaalInformatie.contractDuur = 2
                    sociaalInformatie.SchriftelijkeAO = 2
                    sociaalInformatie.codeLagerLoon = 0
                    sociaalInformatie.codeCollandAgrarisch = 0
                    sociaalInformatie.nietMeenemenInSepa = 0
                    Emp(70) = "17"
                    chk_ZwVerzekerd.Checked = False
                    chkUrenGrensAwf.Checked = False
                    chkJongereHoog.Checked = False
                    Windows.Forms.MessageBox.Show("Werknemer ingesteld als DGA op tab Sociaal en op tab Fiscaal/Fiscale vragen. Tevens is zvw-bijdrage aan.", "DGA Holding medewerker", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                End If
                Emp(87) = "0"
                ' OriEmp is emptied for indexes 1 to 211 only in this branch, not for a further
                ' employment.
                For Ub = 1 To 211
                    OriEmp(Ub) = ""
                Next
            End If
        Catch ex As Exception
            ErModule = "Empl - frm_Werknemer - NieuweWerknemerActions"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the form into Emp and runs EmployeeChecks. Only if the checks pass is anything
    ''' written to file. On failure the method returns with nothing saved, and the form stays open.
    ''' </summary>
    Private Sub cmd_Terug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click
        Try
            ErBnaam = ""
            Fase = 0

            EmployeeToArray()
            '
            If Not EmployeeChecks() Then Exit Sub
            '
            EmployeeToFile()

            ''Controle op en eventuele opslag omschrijving in tab Saldo
            SaveOmschrijvingToFile()

            VPMeldActions()

            '' zvw-gegevens
            ControleZvwAan()

            ' recordSaved and the last-opened employee number are set before the selection form
            ' opens and this form closes.
            instellingen.werkNemerLaatstGeopend = EmpNr
            recordSaved = True
            Dim WerkNemer As New frm_KiesWerknemer
            WerkNemer.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "Empl-frm_Werknemer-cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lists up to 30 wage codes: Wlk(1, i) is the code and Wlk(2, i) is its value, and entries of
    ''' zero or less are skipped. The description comes from LK(2, code - 100), so code 105 uses LK
    ''' entry 5.
    ''' </summary>
    Private Sub VulGridLoonCodes()
        Try
            ErBnaam = ""
            Fase = 0

            dgv_LoonCodes.Rows.Clear()
            Dim rij() As String
            Dim LoonCodeEmp As String

            For i = 1 To 30
                If Val(Wlk(1, i)) > 0 Then
                    LoonCodeEmp = LK(2, ConvertToInt32(Val(Wlk(1, i)) - 100))
                    rij = New String() {Wlk(1, i), LoonCodeEmp, Wlk(2, i)}
                    dgv_LoonCodes.Rows.Add(rij)
                End If
            Next

            With dgv_LoonCodes
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                ' The cells hold strings, so the sort compares text. Codes with the same number of
                ' digits still come out in numeric order.
                .Sort(dgv_LoonCodes.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MultiSelect = False
                .ReadOnly = True
                .EditMode = DataGridViewEditMode.EditOnEnter
            End With

        Catch ex As Exception
            ErModule = "Empl-frm_Werknemer-VulGridLoonCodes"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loop values 50, 80 … 920 give 30 passes. Pass k reads its label from WG(30k + 20) and its
    ''' flag from WG(30k + 21), the same block layout the DGA check uses.
    ''' </summary>
    Private Sub SetInhoudingenWG()
        Dim controlNaamPensioen As String
        Dim controlNaamPensioen2 As String
        Dim controlNaamVerzekering As String
        Dim controlNaamVerzekering2 As String
        Dim controlNaamSoFo As String
        Dim controlNaamSoFo2 As String
        Dim iteratie As Integer = 1

        Try
            ErBnaam = ""
            Fase = 30

            For i = 50 To 920 Step 30
                ' Passes 1 to 10 fill the pension pair, 11 to 20 the insurance pair and 21 to 30
                ' the social fund pair. Each control is found by its name plus the pass number,
                ' e.g. "chk_PensioenWgDeel3". A missing name returns Nothing, and the next access
                ' throws, which ends the loop in the handler.
                If iteratie < 11 Then
                    controlNaamPensioen = "chk_PensioenWgDeel" + iteratie.ToString
                    controlNaamPensioen2 = "chk_PensioenWnDeel" + iteratie.ToString
                    grb_PensioenWGDeel.Controls(controlNaamPensioen).Text = WG(i)
                    grb_PensioenWNDeel.Controls(controlNaamPensioen2).Text = WG(i)
                    ' Only "N" disables the pair. Any other value, including an empty one, enables
                    ' it.
                    If WG(i + 1) = "N" Then
                        grb_PensioenWGDeel.Controls(controlNaamPensioen).Enabled = False
                        grb_PensioenWNDeel.Controls(controlNaamPensioen2).Enabled = False
                    Else
                        grb_PensioenWGDeel.Controls(controlNaamPensioen).Enabled = True
                        grb_PensioenWNDeel.Controls(controlNaamPensioen2).Enabled = True
                    End If
                ElseIf iteratie < 21 Then
                    controlNaamVerzekering = "chk_VerzekeringToepassen" + iteratie.ToString
                    controlNaamVerzekering2 = "chk_VerzekeringWnDeel" + iteratie.ToString
                    grb_VerzekeringenToepassen.Controls(controlNaamVerzekering).Text = WG(i)
                    grb_VerzekeringWnDeel.Controls(controlNaamVerzekering2).Text = WG(i)
                    If WG(i + 1) = "N" Then
                        grb_VerzekeringenToepassen.Controls(controlNaamVerzekering).Enabled = False
                        grb_VerzekeringWnDeel.Controls(controlNaamVerzekering2).Enabled = False
                    Else
                        grb_VerzekeringenToepassen.Controls(controlNaamVerzekering).Enabled = True
                        grb_VerzekeringWnDeel.Controls(controlNaamVerzekering2).Enabled = True
                    End If
                Else
                    controlNaamSoFo = "chk_SocialeFondsenWgDeel" + iteratie.ToString
                    controlNaamSoFo2 = "chk_SocialeFondsenWnDeel" + iteratie.ToString
                    grb_SocialeFondsenWgDeel.Controls(controlNaamSoFo).Text = WG(i)
                    grb_SocialeFondsenWnDeel.Controls(controlNaamSoFo2).Text = WG(i)
                    If WG(i + 1) = "N" Then
                        grb_SocialeFondsenWgDeel.Controls(controlNaamSoFo).Enabled = False
                        grb_SocialeFondsenWnDeel.Controls(controlNaamSoFo2).Enabled = False
                    Else
                        grb_SocialeFondsenWgDeel.Controls(controlNaamSoFo).Enabled = True
                        grb_SocialeFondsenWnDeel.Controls(controlNaamSoFo2).Enabled = True
                    End If
                End If
                iteratie = iteratie + 1
            Next

        Catch ex As Exception
            ErModule = "Empl-frm_Werknemer-SetInhoudingenWG"
            ErPres()
        End Try
    End Sub
End Class
