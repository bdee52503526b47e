' Derives the payroll sector and fills the general tab of the employee form from the shared
' employee array Emp and the employer array WG. BepaalSector sets currentSector from marker codes
' in WG, then from SectorID, and only in the fallback case from code prefixes in Emp(45), WG(25)
' and WG(42); it also sets SectorGrBlPl separately. SetTabAlgemeen first loads the lookup combo
' boxes and then selects entries in them from Emp values, so the lists must be filled before any
' index is set. Both routines update Fase as they go, and on any exception they set ErModule and
' call ErPres.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_WerkNemer
    Inherits Form



    Private Function BepaalSector() As Boolean
        Try
            ErBnaam = ""
            Fase = 299

            Dim i As Integer

            ' i runs 50, 80, …, 320, which is ten passes reading WG(73), WG(103) up to WG(343). A
            ' match on either code sets TochAO, which this method never resets to False.
            For i = 50 To 320 Step 30
                If Val(WG(23 + i)) = 376 Or Val(WG(23 + i)) = 377 Then TochAO = True
            Next
            If TochAO Then
                currentSector = eSector.sectorBouwAfbouw
            Else

                Select Case SectorID
                    Case "056", "057"
                        currentSector = eSector.sectorBouwAfbouw
                    Case "058", "059", "060", "006", "003"
                        currentSector = eSector.sectorBouw
                        ' A three-character prefix of WG(25) overrides the sector. The check on
                        ' the next line runs after this one. If WG(25) is shorter than three
                        ' characters, Substring throws and the method returns False.
                        If WG(25).Substring(0, 3) = "433" Then currentSector = eSector.sectorSchoonmaak
                        If WG(25).Substring(0, 3) = "822" _
                        Or WG(25).Substring(0, 3) = "824" _
                        Or WG(25).Substring(0, 3) = "826" _
                        Or WG(25).Substring(0, 3) = "827" Then
                            currentSector = eSector.sectorOverig
                        End If

                    Case "018"
                        currentSector = eSector.sectorSchoonmaak
                    Case "001"
                        currentSector = eSector.sectorAgrarisch
                    Case "017"
                        currentSector = eSector.sectorDetailHandel
                    Case "052"
                        currentSector = eSector.sectorUitzend
                    Case Else
                        'controleer sector via dimona
                        If Emp(45).PadRight(4).Substring(0, 4) = "10 -" Or Emp(45).PadRight(4).Substring(0, 4) = "51 -" Then
                            currentSector = eSector.sectorBouw
                        ElseIf Emp(45).PadRight(4).Substring(0, 2) = "43" Then
                            currentSector = eSector.sectorArchitect
                        ElseIf Strings.Left(Emp(45), 3) = "633" Or Strings.Left(Emp(45), 3) = "604" _
                            Or Strings.Left(Emp(45), 4) = "2742" Or Strings.Left(Emp(45), 4) = "1094" Or Strings.Left(Emp(45), 4) = "1060" Or Strings.Left(Emp(45), 4) = "8058" Then
                            currentSector = eSector.sectorUitzend
                        ElseIf Strings.Left(WG(25), 3) = "633" Or Strings.Left(WG(25), 3) = "604" _
                                Or Strings.Left(WG(42), 4) = "2742" Or Strings.Left(WG(42), 4) = "1094" Or Strings.Left(WG(42), 4) = "1060" Or Strings.Left(WG(42), 4) = "8058" Then
                            currentSector = eSector.sectorUitzend
                        Else
                            currentSector = eSector.sectorOverig
                        End If
                End Select
            End If

            SectorID = SectorID
            ' SectorGrBlPl depends only on the WG(25) prefix, whatever sector was chosen above.
            If Strings.Left(WG(25), 4) = "1547" Then
                SectorGrBlPl = True
            Else
                SectorGrBlPl = False
            End If
            Return True
        Catch ex As Exception
            ErModule = "Empl-frm_Werknemer-BepaalSector"
            ErPres()
            Return False
        End Try
    End Function

    Private Sub SetTabAlgemeen()
        Try
            Dim i, j, aLength As Integer
            'Combo boxen vullen
            ErBnaam = ""
            Fase = 0
            Fase = 10
            cbo_Afdeling.Items.Clear()
            j = 1
            ' Adds departments 1 to 99, so list index = department number − 1. The selection from
            ' Emp(17) further down relies on this.
            Do While j < 100
                cbo_Afdeling.Items.Add(CStr(j) + " " & Afd(j))
                j = j + 1
            Loop
            Fase = 20
            cbo_Nationaliteit.Items.Clear()
            ' Natn and Cao are read from index 1 up to their Laatste counters, so index 0 of those
            ' arrays is not listed.
            For j = 1 To NatnLaatste
                cbo_Nationaliteit.Items.Add(Natn(j))
            Next j

            Fase = 21
            cbo_Woonland.Items.Clear()
            For Each land As String In Landen
                cbo_Woonland.Items.Add(land)
            Next
            Fase = 22
            cbo_Cao.Items.Clear()
            For j = 1 To CaoLaatste
                cbo_Cao.Items.Add(Cao(j))
            Next
            cbo_CaoInlener.Items.Clear()
            For j = 1 To CaoLaatste
                cbo_CaoInlener.Items.Add(Cao(j))
            Next

            aLength = Emp(1).Length
            ' An all-space or empty surname becomes a single space.
            If Emp(1) = Space(aLength) Then Emp(1) = " "
            txt_AchterNaam.Text = Emp(1)


            txt_VoorNaam.Text = Emp(30).Trim
            ' Emp(2) holds the initials in its first ten characters and the infix after them.
            ' Padding keeps Substring(0, 10) valid. For example, "J.A." becomes 14 characters,
            ' giving initials "J.A." and an empty infix.
            If Emp(2).Length < 11 Then Emp(2) = Emp(2) & Space(10)
            Fase = 26
            txt_VoorLetters.Text = Emp(2).Substring(0, 10).Trim
            If Emp(2).Length > 10 Then
                txt_VoorVoegsel.Text = Emp(2).Substring(10, Emp(2).Length - 10).Trim
            Else
                txt_VoorVoegsel.Text = ""
            End If

            Fase = 27

            Fase = 27
            'Landen halen uit DB
            cbo_Woonland.Text = ""
            ' Values of five characters or fewer are treated as missing and default to the
            ' Netherlands.
            If Emp(7).Length > 5 Then
                i = FindIndexWoon(Emp(7).Trim)
            Else
                i = FindIndexWoon("NL - Nederland")
            End If
            cbo_Woonland.SelectedIndex = i


            ' The mask is chosen before the postcode text is assigned below, so Emp(5) is shown
            ' under the mask for the selected country.
            If cbo_Woonland.Text <> "NL - Nederland" Then
                txt_Postcode.Mask = ""
            Else
                txt_Postcode.Mask = "#### ??"
            End If

            Fase = 28
            txt_Straat.Text = Emp(3)
            txt_HuisNummer.Text = Emp(4)
            txt_Postcode.Text = Emp(5)
            txt_PlaatsNaam.Text = Emp(6)
            Fase = 32
            txt_TelefoonNummer.Text = Emp(8)
            lgs_BsnNummer.AddValue(Emp(9))
            ' This placeholder means no birth date, and in that case GeneratiepactPercentages is
            ' skipped.
            If Emp(10) <> "__/__/____" Then
                lgs_GeboorteDatum.AddValue(Emp(10), False)
                GeneratiepactPercentages()
            End If


            Fase = 34
            ' Emp(11) packs marital status in character 0, gender in character 1 and nationality
            ' from character 2. For example, a leading "2" selects marital-status index 2.
            If If(Emp(11), "") <> "" Then
                cbo_BurgerlijkeStaat.SelectedIndex = ConvertToInt32(Val(Emp(11).Substring(0, 1)))
            End If

            Fase = 36


            If Emp(11).Length > 1 Then
                If Emp(11).Substring(1, 1) = "M" Then
                    cbo_MV.SelectedIndex = 1
                ElseIf Emp(11).Substring(1, 1) = "V" Then
                    cbo_MV.SelectedIndex = 2
                Else
                    cbo_MV.SelectedIndex = 0
                End If
            Else
                cbo_MV.SelectedIndex = 0
            End If
            Fase = 38
            cbo_Nationaliteit.Text = ""
            If Emp(11).Length > 5 Then
                i = FindIndex(Emp(11).Substring(2, Emp(11).Length - 2).Trim())
                cbo_Nationaliteit.SelectedIndex = i
            Else
                i = FindIndex("0001 Nederlandse")
                cbo_Nationaliteit.SelectedIndex = i
            End If

            Fase = 40
            txt_Beroep.Text = Emp(13)
            lgs_DatumInDienst.AddValue(Emp(14), False)
            lgs_DatumEindContract.AddValue(Emp(15), False)

            Fase = 42
            ' "5" in Emp(17) selects index 4, department 5. lst_Ontslag on the next line uses
            ' Emp(18) as the index without an offset.
            cbo_Afdeling.SelectedIndex = ConvertToInt32(Emp(17)) - 1
            lst_Ontslag.SelectedIndex = ConvertToInt32(Emp(18))
            lgs_DatumUitDienst.AddValue(Emp(19), False)
            cboRedenEindeIkv.SelectedIndex = GetIndex(olpInformatie.redenEindeIkvCode, cboRedenEindeIkv)
            ' When GetIndex returns a negative value, the first entry is selected.
            If cboRedenEindeIkv.SelectedIndex < 0 Then cboRedenEindeIkv.SelectedIndex = 0
            Fase = 42
            txt_IdentiteitsBewijs.Text = Emp(28)
            txt_Email.Text = Emp(26)

            Fase = 44
            ' Emp(39) holds the birth name in its first 25 characters and the infix in its last
            ' ten.
            If Emp(39).Length > 25 Then
                txt_GeboorteNaam.Text = Emp(39).Substring(0, 25).Trim
                txt_GeboorteNaamVoorVoegsel.Text = Emp(39).Substring(Emp(39).Length - 10).Trim
            Else
                txt_GeboorteNaam.Text = Emp(39).Trim
            End If
            Fase = 46
            ' A value that is not a date is shown as empty.
            If IsDate(Emp(44)) Then
                lgs_HistorischInDienst.AddValue(Emp(44), True)
            Else
                lgs_HistorischInDienst.AddValue("", True)
            End If
            Fase = 48
            Fase = 49
            ' Character 24 of Emp(58) is a flag, and only "1" checks the box.
            If Emp(58).Substring(24, 1) = "1" Then
                chkEmailInUpa.Checked = True
            Else
                chkEmailInUpa.Checked = False
            End If

        Catch ex As Exception
            ErModule = "frm_Werknemer - SetTabAlgemeen"
            ErPres()
        End Try
    End Sub

End Class
