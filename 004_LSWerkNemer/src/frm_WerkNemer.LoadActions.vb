' Partial form code that loads one employee record into the form and moves between employees.
' LoadActions is the central path: it reads the stored records into shared arrays, fills the
' sector-dependent comboboxes, pads fixed-width fields, loads notes and totals, and then shows
' everything on the form. MedewerkerScrollActions and cmd_Einde_Click first save the current
' employee through the same chain of steps. MedewerkerScrollActions then changes EmpNr and BNaam
' and calls LoadActions again. The code shares EmpNr, BNaam, FormLoad and the tracking variables
' Fase, ErBnaam and ErModule, and each catch block sets ErModule before it calls ErPres.
Imports SelnoDor.GeneralFunctions
Partial Public Class frm_WerkNemer
    Inherits Form

    ''' <summary>
    ''' Returns 1 as soon as any of the three period lists has its second entry (index 1) selected,
    ''' checking them in order, and 0 otherwise. On an exception it returns Nothing, which for Int32
    ''' is 0, so callers get the same value as "not selected".
    ''' </summary>
    Private Function GetLoonheffingsKorting() As Int32
        Try
            If lst_LoonHeffingTijdvak1.SelectedIndex = 1 Then
                Return 1
            End If
            If lst_LoonHeffingTijdvak2.SelectedIndex = 1 Then
                Return 1
            End If
            If lst_LoonHeffingTijdvak3.SelectedIndex = 1 Then
                Return 1
            End If
            Return 0
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-GetLoonheffingsKorting"
            ErPres()
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Saves the shown employee and then loads the neighbour in EmpDex, wrapping at both ends. With
    ''' EmpLaatste = 5, forward from 5 goes to 1 and backward from 1 goes to 5. Any failed check,
    ''' missing entry or file in use leaves the current employee on screen.
    ''' </summary>
    Private Sub MedewerkerScrollActions(vooruit As Boolean)
        Try
            Dim reqMw As Integer
            Dim origEmpNr As String
            Dim orignaam As String
            ErBnaam = ""
            Fase = 0

            EmployeeToArray()        ''Array met data = form invoer

            ' When the checks fail, the sub leaves before anything is written or moved, so the
            ' user can correct the same employee.
            If EmployeeChecks() = False Then Exit Sub
            EmployeeToFile()
            SaveOmschrijvingToFile()
            VPMeldActions()
            ControleZvwAan()
            SchrijfOpenBestandenFix(False, False)

            ' Linear search over the 1-based EmpDex entries, matching their first four characters
            ' against EmpNr. An entry shorter than four characters throws and ends the whole
            ' action in the outer catch.
            For nr As Integer = 1 To EmpLaatste
                If EmpDex(nr).Substring(0, 4) = EmpNr Then
                    reqMw = nr
                    Exit For
                End If
            Next

            ' reqMw starts at 0, and Nothing for Integer is 0, so this means no entry matched. The
            ' save has already happened, but no scroll takes place.
            If reqMw = Nothing Then
                Exit Sub
            Else
                If vooruit = True Then
                    If reqMw = EmpLaatste Then
                        reqMw = 1
                    Else
                        reqMw += 1
                    End If
                Else
                    If reqMw = 1 Then
                        reqMw = EmpLaatste
                    Else
                        reqMw -= 1
                    End If
                End If

                ' The current number and file name are kept so that both can be restored if the
                ' target file turns out to be in use.
                origEmpNr = EmpNr
                orignaam = BNaam

                ' Example: with WgNr "0012" and a target entry starting with "0034", BNaam becomes
                ' Pad & "0012\0012EM0034.dat".
                EmpNr = EmpDex(reqMw).Substring(0, 4)
                BNaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
                'Lees nieuwe werknemer
                If CheckBestandOpen() = True Then
                    ' CheckBestandOpen runs after BNaam already points at the new file. If it
                    ' reports True, Fase is set to 333 and the old number and name are put back,
                    ' so the shown employee and its file stay consistent.
                    Fase = 333
                    BNaam = orignaam
                    EmpNr = origEmpNr
                    Return
                End If

                ' The new employer and employee are stored as last opened and written out before
                ' the load, so they are recorded even if the load fails later.
                instellingen.werkGeverLaatstGeopend = WgNr
                instellingen.werkNemerLaatstGeopend = EmpNr
                lcSchrijfGebruikerEnInstellingen()

                ' LoadActions rebuilds the whole form from the new EmpNr and BNaam.
                LoadActions()
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-MedewerkercrollActions"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Every list is cleared before it is filled, so the repeated calls from each LoadActions do
    ''' not add duplicate items. The contents depend on currentSector, SectorID, SectorGrBlPl and
    ''' TochAO, which must already be set when this runs.
    ''' </summary>
    Private Sub FillComboboxen()
        Try
            cbo_BurgerlijkeStaat.Items.Clear()

            cbo_BouwVerbijzonderingIkvCode.Items.Clear()
            cbo_BouwGemoedsBezwaarde.Items.Clear()
            cbo_BouwIndividueleVrijstelling.Items.Clear()
            cbo_BouwSoortLoon.Items.Clear()
            cbo_AardArbVerh.Items.Clear()
            cbo_UitzendFaseFZ.Items.Clear()
            cbo_BouwCao.Items.Clear()
            cbo_NietMeenemenOlp.Items.Clear()
            cbo_AgrarischCaoCode.Items.Clear()
            cbo_AgrarischCodeColland.Items.Clear()
            cbo_SchoonmaakCao.Items.Clear()
            cbo_SchoonmaakOlpCode.Items.Clear()
            cbo_InvloedVerzekeringsPlicht.Items.Clear()

            cbo_CodeLagerLoon.Items.Clear()
            cbo_InkomensCode.Items.Clear()

            ' Burgerlijke staat
            cbo_BurgerlijkeStaat.Items.AddRange(New Object() {"Onbekend", "Ongehuwd", "Gehuwd"})
            ' Only the Bouw, Schoonmaak and BouwAfbouw sectors get the two extra marital states.
            ' All other sectors keep the first three items.
            If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorSchoonmaak Or currentSector = eSector.sectorBouwAfbouw Then
                cbo_BurgerlijkeStaat.Items.AddRange(New Object() {"Gescheiden", "Weduwnaar"})
            End If

            'De IKV verbijzonderingscodes moeten nu voor alle sectoren worden gevuld.

            ' IKV verbijzondering code
            If SectorID = "035" Or SectorGrBlPl Then   ' grond-, baggerwerken of Plaatwerk
                ' SectorID "035" or SectorGrBlPl gets this short list. The architect sector gets
                ' its own six items, and every other sector gets the long list below.
                cbo_BouwVerbijzonderingIkvCode.Items.AddRange(New Object() {"Nvt", "BBL Beroep begeleidende leerweg", "FLO Functioneel leeftijdsontslag",
                         "RIA Re-integratie", "SUP Suppletie", "ULK Vakantieregeling BRD Urlaubs- und lohnausgleichkasse",
                         "WGP Politieke functie", "WIA Arbeidsongeschikt, geen bijzonderheden", "WVA Werkzaam op Aruba of Nederlandse Antillen",
                         "WVN Functie bij EG, NAVO of VN", "WVO Ombudsman"})
            Else
                If currentSector = eSector.sectorArchitect Then
                    cbo_BouwVerbijzonderingIkvCode.Items.AddRange(New Object() {"Nvt", "WNE Geen bijzonderheden", "OVW Onbetaald verlof werknemer",
                         "OPK Oproepkracht", "DGA Directeur Grootaandeelhouder", "WIA Arbeidsongeschikt, geen bijzonderheden"})

                Else

                    cbo_BouwVerbijzonderingIkvCode.Items.AddRange(New Object() {"Nvt", "WNE Geen bijzonderheden", "WLV Levensloop verlof", "LLR Levensloop uitkering", "WVO Ombudsman",
                         "OVW Onbetaald verlof werknemer", "WGP Politieke functie", "WVN Functie bij EG, NAVO of VN", "WVM militaire functie", "STG vervallen", "OPK Oproepkracht",
                         "OBV Onbetaald verlof", "WVA Werkzaam op Aruben of Ned Antillen", "ULK Vakantieregeling Duitsland", "ZLF Zelfstandige", "ZKG Ziek", "BBL Beroep begeleidende leerweg",
                         "DGA Directeur Grootaandeelhouder", "WIA Arbeidsongeschikt, geen bijzonderheden", "VKW Vervallen", "PRK vervallen", "VOL vervallen", "UVL Uitstel van betaling",
                         "VAD Verkorting arbeidsduur 80/90/100"})

                End If
            End If

            ' The lists from here to the sector block are filled the same way for every sector.
            cbo_BouwGemoedsBezwaarde.Items.AddRange(New Object() {"Ja", "Nee"})
            cbo_BouwIndividueleVrijstelling.Items.AddRange(New Object() {"Ja", "Nee"})

            ' Uitzend 
            cbo_BouwSoortLoon.Items.AddRange(New Object() {"Regulier", "Incidenteel"})
            cbo_AardArbVerh.Items.AddRange(New Object() {"00 Geen", "01 Arbeidsovereenkomst", "04 Deelvisser", "06 Musicus/artiest",
                     "07 Stagiair", "11 Uitzendkracht", "18 Publiekrechtelijke aanstelling", "21 WSW beschut werk",
                     "22 WSW detachering bij reguliere werkgever", "23 WSW begeleid werk", "24 Participatiewet beschut werk",
                     "79 Opting-in regeling", "81 Overige fictieve dienstbetrekkingen", "82 Payrolling", "83 BBL"})

            '20240810 nwe vorm vanaf 1-1-2025
            cbo_UitzendFaseFZ.Items.AddRange(New Object() {"Onbekend of NVT", "1 Fase 1-2 met uitzendbeding", "3 Fase 3", "4 Fase 4", "5 Wettelijk regime", "6 Ketensysteem",
                     "17 Fase A met uitzendbeding", "18 Fase B", "19 Fase C",
                     "38 Fase A zonder uitzendbeding, met uitsluiting van loondoorbetalingsverplichting", "40 Fase A zonder uitzendbeding",
                     "41 Fase 1-2 zonder uitzendbeding", "43 Fase 1-2 zonder uitzendbeding, met uitsluiting van loondoorbetalingsverplichting"})

            cbo_NietMeenemenOlp.Items.AddRange(New Object() {"Nee", "Ja"})

            ' The default CAO list is filled first. Only for Bouw or BouwAfbouw with SectorID
            ' "056", or with "057" or TochAO, is it cleared and replaced by a shorter list. Every
            ' other sector keeps this default.
            cbo_BouwCao.Items.AddRange(New Object() {"01 Cao Bouwnijverheid", "03 Cao Natuursteen", "04 Cao Dakbedekking", "05 Cao Mortel",
                     "06 Cao UTA", "09 Cao Timmer", "17 Vroegpensioen", "91 Vrijwillig UTA", "92 Pensioen Bouw en uitzend"})

            If (currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw) Then
                If (SectorID = "056") Then 'technische installaties
                    cbo_BouwCao.Items.Clear()
                    cbo_BouwCao.Items.AddRange(New Object() {"0000 Geen CAO", "0011 SAG", "0012 UTA"})
                ElseIf (SectorID = "057") Or TochAO Then   'Afbouw
                    cbo_BouwCao.Items.Clear()
                    cbo_BouwCao.Items.AddRange(New Object() {"0000 Geen CAO", "0002 Afbouw"})
                End If
            ElseIf currentSector = eSector.sectorAgrarisch Then
                ' Only the Agrarisch sector fills the CAO and Colland lists. In the other sectors
                ' these stay empty after the clear above.
                cbo_AgrarischCaoCode.Items.AddRange(New Object() {"0000 Geen CAO", "0001 Landbouw, voor (lopende) arbeidsverhoudingen t/m 31 december 2003)", "0002 Tuinbouw, voor (lopende) arbeidsverhoudingen t/m 31 december 2003", "0003 Cultuurtechnische werken", "0004 Landbouwwerktuigen exploiterende ondernemingen", "0005 Boomkwekerijen, voor (lopende) arbeidsverhoudingen t/m 31 december 2003)", "0007 Bloembollenbedrijf, voor (lopende) arbeidsverhoudingen t/m 31 december 2003)", "0009 Particuliere bosbouw", "0010 Gebr. Van Kessel BV", "0012 Bedrijfsverzorgingsdiensten", "0013 Sorteerbedrijven", "0015 De Enk BV", "0019 Groenvoederdrogerijen", "0020 Agterberg", "0021 Hommel BV", "0022 Tuinzaadbedrijven", "0023 Hoveniersbedrijven", "0024 Heidemij", "0026 NAK", "0028 Tuincentra", "0029 Griendtsveen", "0031 Rundveeverbetering", "0032 Varkensverbetering in Nederland", "0033 Paddestoelen", "0035 Dierhouderij, voor (lopende) arbeidsverhoudingen op en na 1 januari 2004", "0036 Glastuinbouw, voor (lopende) arbeidsverhoudingen op en na 1 januari 2004", "0053 CAO Open Teelten Landbouw, voor (lopende) arbeidsverhoudingen op en na 1januari 2004", "0054 CAO Open Teelten Tuinbouw, voor (lopende) arbeidsverhoudingen op en na 1 januari 2004", "0055 CAO Open Teelten Bloembollen, voor (lopende) arbeidsverhoudingen op en na 1 januari 2004", "0056 CAO Open Teelten Boomkwekerij, voor (lopende) arbeidsverhoudingen op en na 1 januari 2004", "0072 Grontmij", "0074 Oranjewoud", "0076 De Schepper", "0078 Zelder", "0079 Weefselkweek", "0099 Een andere, niet vermelde CAO"})
                cbo_AgrarischCodeColland.Items.AddRange(New Object() {"Nvt", "Scholier/student", "Huisvrouw of-man", "Asielzoeker/vreemdeling", "Zelfstandige boer", "Uitzonderen van OLP"})
            ElseIf currentSector = eSector.sectorUitzend Then

            ElseIf currentSector = eSector.sectorSchoonmaak Then
                ' Only the Schoonmaak sector fills its CAO and OLP lists. The Uitzend branch above
                ' adds nothing.
                cbo_SchoonmaakCao.Items.AddRange(New Object() {"00 Niet opnemen in OLP", "18 Cao Schoonmaak en Glazen", "19 Niet Cao Schoonmaak en Glazen"})
                cbo_SchoonmaakOlpCode.Items.AddRange(New Object() {"WNE Geen verbijzondering", "LLR Levensloopuitkering", "OPK Oproepkracht", "OVW Onbetaald verlof werknemer", "UVL Uitstel van loonbetaling", "WIA Arbeidsongeschikt volgens WIA", "ZKG Zieke werknemers"})

            End If

            ' These last three lists are filled for every sector, after the sector-specific block.
            cbo_InvloedVerzekeringsPlicht.Items.AddRange(New Object() {"Nvt", "Echtgenoot of familie van de eigenaar of van de DGA (behandeling als DGA)", "Vorige eigenaar (behandeling als DGA)", "DGA", "Oproep/inval zonder verplichting om te komen", "Oproep/inval met verplichting om te komen"})

            cbo_CodeLagerLoon.Items.AddRange(New Object() {"Nvt", "Onbetaald verlof", "Staking", "Ziekte", "Kindverlof"})

            cbo_InkomensCode.Items.AddRange(New Object() {"11 Loon of salaris ambtenaren in de zin van de ambtenarenwet 1929",
                     "13 Loon of salaris directeuren van een nv/bv, wel verzekend voor de werknemersverzekeringen",
                     "15 Loon of salaris niet hiervoor vermelde werknemers",
                     "17 Loon of salaris directeuren van een nv/bv, niet verzekerd voor de werknemersverzekeringen",
                     "18 Wachtgeld van een overheidsinstelling",
                     "22 Uitkering in het kader van de algemene ouderdomswet",
                     "23 Oorlogs- en verzetspensioenen",
                     "24 Uitkering in het kader van de Algemene nabestaandenwet (ANW)",
                     "31 Uitkering in het kader van de Ziektewet (ZW) en vrijwillige verzekering Ziektewet en de Wet arbeid en zorg (WAZO)",
                     "32 Uitkering in het kader van de Wet op de Arbeidsongeschiktheidsverzekering (WAO) en de Algemene Arbeidsongeschiktheidswet (AAW)",
                     "33 Uitkering in het kader van de Nieuwe Werkloosheidswet (nWW)",
                     "34 Uitkering in het kader van de Wet inkomensvoorziening oudere en gedeeltelijk arbeidsongeschikte werkloze werknemers (IOAW)",
                     "35 Vervolguitkering in het kader van de Nieuwe Werkloosheidswet (WW)",
                     "36 Uitkering in het kader van de Wet arbeidsongeschiktheidsverzekering zelfstandigen (WAZ)",
                     "37 Wet arbeidsongeschiktheidsvoorziening jong-gehandicapten (WAJONG)",
                     "38 Samenloop (gelijktijdig of volgtijdelijk) van uitkeringen van WAJONG met WAZ of WAO",
                     "39 Uitkering in het kader van de Regeling inkomensvoorziening volledig arbeidsongeschikten (IVA)",
                     "40 Uitkering in het kader van de Regeling werkhervatting gedeeltelijk arbeidsgeschikten WGA)",
                     "42 Uitkering in het kader van bijstandsbesluit Zelfstandigen (Bbz)",
                     "43 Uitkering in het kader van de Wet Werk en bijstand (WWB)",
                     "45 Uitkering in het kader van de Wet inkomensvoorziening oudere en gedeeltelijk arbeidsongeschikte gewezen zelfstandigen (IOAZ)",
                     "46 Uitkering uit hoofde van de Toeslagenwet.",
                     "50 Uitkeringen in het kader van overige sociale verzekeringswetten, hieronder vallen tevens: Ongevallenwet 1921, Land- en tuinbouwongevallenwet 1922 en Zeeongevallenwet 1919.(niet 22, 24 - 45)",
                     "52 Uitkeringen in het kader van de Wet Inkomensvoorziening oudere werklozen (IOW).",
                     "53 Uitkering in het kader van vervroegde uittreding.",
                     "54 Opname levenslooptegoed door een werknemer die op 1 januari 61 jaar of ouder is.",
                     "55 Uitkering in het kader van de Algemene Pensioenwet Politieke Ambtsdragers (APPA).",
                     "56 Ouderdomspensioen dat via de werkgever is opgebouwd.",
                     "57 Nabestaandenpensioen dat via de werkgever is opgebouwd.",
                     "58 Arbeidsongeschiktheidspensioen dat via de werkgever is opgebouwd.",
                     "59 Lijfrenten die zijn afgesloten in het kader van een individuele of collectieve arbeidsovereenkomst.",
                     "60 Lijfrenten die niet zijn afgesloten in het kader van een individuele of collectieve arbeidsovereenkomst.",
                     "61 Aanvulling van de werkgever aan een werknemer op een uitkering werknemersverzekeringen terwijl de dienstbetrekking is beëindigd.",
                     "62 Ontslagvergoeding/transitievergoeding.",
                     "63 Overige pensioenen enz op grond van afspraak na einde dienstbetrekking"})

            'lcSECTOR gevuld in VPmeldActions
            'SectorGrBlPl, SectorTer word elders gevuld.
            'Data vorige versie
            If WG(13).Length < 3 Then Exit Sub
            Dim lcSector = WG(13).Substring(0, 3)


        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-FillComboboxen"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Runs the full load of one employee in a fixed order: employer data, employee record, pension
    ''' system, sector, comboboxes, field padding, wage codes, notes, reservations, totals and
    ''' finally the form. Fase records how far the load got. FormLoad is True for the duration of
    ''' the load and is cleared at the end, or when BepaalSector fails.
    ''' </summary>
    Private Sub LoadActions()
        Try
            ErBnaam = ""
            Fase = 0
            FormLoad = True

            '20160301 prevent crash when to many tabs.
            SetFormTitel(tbc_WerkNemer.SelectedIndex)
            Fase = 1
            LeesWgStam()
            Fase = 2
            ' Right-pads WG(40) with "0" to at least 35 characters. For example, a 30-character
            ' value gets five zeros appended, while a value of 35 or more is left as it is.
            Do Until WG(40).Length >= 35
                WG(40) &= "0"
            Loop

            Fase = 6
            Me.Text() = "Muteren werknemers " & AP(33).ToString & " van " & WGnaam
            'Inlezen werknemer:
            BNaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
            ' For a new employee, SchrijfOpenBestandenFix(True, False) is called before the record
            ' is read.
            If NweEmp = True Then
                SchrijfOpenBestandenFix(True, False)
            End If

            Fase = 12
            LeesEmpStam()
            ' Errors while building the name are ignored so that the load continues. If Emp(1) or
            ' Emp(2) is Nothing, the call throws and EmpNaam keeps its previous value.
            Try
                ' Emp(2) is split at position 9. If Emp(2) is shorter than 9 characters, it is
                ' space-padded to 9 first, so the second part is empty.
                EmpNaam = Emp(1).Trim & " " & Emp(2).PadRight(9).Substring(0, 9).Trim & " " & Emp(2).PadRight(9).Substring(9).Trim
            Catch ex As Exception
            End Try

            Fase = 1250
            BepaalPensSysteem()
            Fase = 1900

            ' When the sector cannot be determined, the load stops before the comboboxes and
            ' fields are filled, and FormLoad is reset so the form is not left in load mode.
            If BepaalSector() = False Then
                FormLoad = False
                Exit Sub
            End If

            ' This must come after BepaalSector because the list contents depend on the sector
            ' values set there.
            FillComboboxen()

            Changed = False

            ' Each of Emp 16, 12, 21, 27, 29 and 50 is space-padded to exactly 119 characters and
            ' then gets a three-character suffix, giving 122. A 50-character field becomes 119 and
            ' then 122. Fields of 120 or more characters pass both checks unchanged.
            If Emp(16).Length < 119 Then Emp(16) = (Emp(16) & Space(119)).Substring(0, 119)
            If Emp(16).Length = 119 Then
                Emp(16) &= "000"
            End If

            'Jaar 2013:
            If Emp(12).Length < 119 Then Emp(12) = (Emp(12) & Space(119)).Substring(0, 119)
            If Emp(12).Length = 119 Then
                Emp(12) &= "000"
            End If
            If Emp(21).Length < 119 Then Emp(21) = (Emp(21) & Space(119)).Substring(0, 119)
            If Emp(21).Length = 119 Then
                Emp(21) &= "000"
            End If
            ' Emp(27) gets "199" appended instead of the "000" the other fields receive.
            If Emp(27).Length < 119 Then Emp(27) = (Emp(27) & Space(119)).Substring(0, 119)
            If Emp(27).Length = 119 Then
                Emp(27) &= "199"
            End If
            If Emp(29).Length < 119 Then Emp(29) = (Emp(29) & Space(119)).Substring(0, 119)
            If Emp(29).Length = 119 Then
                Emp(29) &= "000"
            End If

            If Emp(50).Length < 119 Then Emp(50) = (Emp(50) & Space(119)).Substring(0, 119)
            If Emp(50).Length = 119 Then
                Emp(50) &= "000"
            End If

            Fase = 14

            ' Right after the wage codes are read, Wlk is copied into OriWlk for both first
            ' indexes and positions 1 to 30. This gives a snapshot of the loaded values taken
            ' before the user edits anything.
            LeesEmployeeLoonCodes()
            '*******************************************
            For t1 As Integer = 1 To 2
                For tel As Integer = 1 To 30
                    OriWlk(t1, tel) = Wlk(t1, tel)
                Next
            Next


            'Lezen notities
            Fase = 20
            ' The notes file uses the same folder as the record but "te" instead of "EM" in its
            ' name. ErBnaam holds this path during this step.
            ErBnaam = Pad & WgNr & "\" & WgNr & "te" & EmpNr & ".dat"
            Try
                rtb_Notities.LoadFile(ErBnaam)
            Catch exNotities As System.IO.IOException
                rtb_Notities.Clear()
            Catch exNotities As ArgumentException
                ' A note file that is not RTF is loaded as plain text, so saving the employee
                ' writes its text back instead of an empty box.
                rtb_Notities.LoadFile(ErBnaam, RichTextBoxStreamType.PlainText)
            End Try
            'Lezen reserveringen
            LeesReserveringen(WGnr)

            EmployeeTotalenVullen()

            ' The form is filled only after the arrays, notes and totals are complete.
            EmployeeToForm()

            ' Val returns 0 for empty or non-numeric leading text. So "" hides both VPM export
            ' buttons, while "12" shows them.
            If (Val(WG(44))) <> 0 Then
                cmd_VpmExport.Visible = True
                cmd_VpmMsvExport.Visible = True
            Else
                cmd_VpmExport.Visible = False
                cmd_VpmMsvExport.Visible = False
            End If

            ' With a single employee, scrolling would wrap back to the same record, so both
            ' navigation buttons are disabled.
            If EmpLaatste = 1 Then
                Cmd_Volgende.Enabled = False
                Cmd_Vorige.Enabled = False
            Else
                Cmd_Volgende.Enabled = True
                Cmd_Vorige.Enabled = True
            End If

            SetNavigatieToolTips()

            FormLoad = False
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-LoadActions"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Returns the index of the first nationality item whose first four characters equal those of
    ''' the argument, or -1 when no item matches. An argument or item shorter than four characters
    ''' throws; ErPres is then called and -1 is returned.
    ''' </summary>
    Private Function FindIndex(nationaliteit As String) As Int32
        Try
            ErBnaam = ""
            Fase = 0
            For tel As Integer = 0 To cbo_Nationaliteit.Items.Count - 1
                If cbo_Nationaliteit.Items.Item(tel).ToString.Substring(0, 4) = nationaliteit.Substring(0, 4) Then
                    Return tel
                End If
            Next
            Return -1
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-FindIndex"
            ErPres()
            Return -1
        End Try
    End Function


    ''' <summary>
    ''' Works like FindIndex but on the Landen collection, comparing the first two characters.
    ''' FoundNo stays -1 when there is no match or when a short string throws, so the result is
    ''' always a valid index or -1.
    ''' </summary>
    Private Function FindIndexWoon(woonland As String) As Integer
        Dim FoundNo As Integer = -1
        Try
            ErBnaam = ""
            Fase = 0
            For tel As Integer = 0 To Landen.Count - 1
                If Landen(tel).Substring(0, 2) = woonland.Substring(0, 2) Then
                    FoundNo = tel
                    Exit For
                End If
            Next
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-FindIndexWoon"
            ErPres()
        End Try
        Return FoundNo
    End Function


    ''' <summary>
    ''' Closes the application after saving the shown employee. If EmployeeChecks fails, the sub
    ''' returns without saving or quitting. Only the last-opened employee is updated here before the
    ''' settings are written, recordSaved is set and QuitApplication is called.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            ErBnaam = ""
            Fase = 0

            SchrijfOpenBestandenFix(False, False)
            If EmployeeChecks() = False Then Exit Sub

            EmployeeToArray()        ''Array met data = form invoer
            EmployeeToFile()
            SaveOmschrijvingToFile()
            VPMeldActions()
            ControleZvwAan()

            instellingen.werkNemerLaatstGeopend = EmpNr
            lcSchrijfGebruikerEnInstellingen()
            recordSaved = True
            QuitApplication()

        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cmd_Einde_Click"
            ErPres()
        End Try

    End Sub


    Private Sub txt_Netto1Bic_Enter(sender As Object, e As EventArgs) Handles txt_Netto1Bic.Enter
        Try
            ErBnaam = ""
            Fase = 0

            ' BeginInvoke queues SelectAll to run after the Enter event has finished, so the focus
            ' change does not undo the selection.
            BeginInvoke(Sub() Me.txt_Netto1Bic.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_Netto1Bic_Enter"
            ErPres()
            Exit Sub
        End Try
    End Sub


    Private Sub txt_Netto1Bic_Leave(sender As Object, e As EventArgs) Handles txt_Netto1Bic.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' An empty BIC is left as it is; any other text is stored in upper case when the box
            ' loses focus.
            If txt_Netto1Bic.Text <> "" Then
                txt_Netto1Bic.Text = txt_Netto1Bic.Text.ToUpper
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto1Bic_Leave"
            ErPres()
            Exit Sub
        End Try
    End Sub


    Private Sub txt_Netto2Bic_Enter(sender As Object, e As EventArgs) Handles txt_Netto2Bic.Enter
        Try
            Fase = 0
            ErBnaam = ""

            ' Same deferred select-all as for the first BIC box, so the whole text is selected
            ' when the box is entered.
            BeginInvoke(Sub() Me.txt_Netto2Bic.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto2Bic_Enter"
            ErPres()
            Exit Sub
        End Try
    End Sub

End Class
