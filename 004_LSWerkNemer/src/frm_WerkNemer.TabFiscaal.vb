' Loads one employee's stored settings into the fiscal, subsidy and settings tabs of the employee
' form. Each of the three procedures reads fields of the shared Emp string array and turns them
' into checkbox, list and radio-button states. Many of those fields pack several flags as one
' digit per character position. Fase is overwritten before each section as a progress marker. On
' any exception a procedure stores its own name in ErModule and calls ErPres, so every control
' after the failing step keeps its previous state. SetTabFiscaal pads Emp(58) to 21 characters and
' writes it back, and SetTabInstelling also reads that field.
Imports C1.Win.C1Report
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Imports LogiSal.Data.EF.Context
Imports LogiSal.Data.EF.Model
Imports SelnoDor.Services
Imports SelnoDor.Services.Overloads

Imports Formatting
Imports Calculations
Imports Collections
Imports Functions
Imports Menus
Imports Settings

Partial Public Class frm_WerkNemer
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Fills the fiscal tab from Emp. The order of the special-category list built here matters,
	''' because Emp(71) is later used directly as an index into it.
	''' </summary>
	Private Sub SetTabFiscaal()
		Try
			' DIT IS DE NIEUWE MANIER / Functie aangepast [03-06-2021]

			' Indicatie Inkomsten Verhouding (IVA / Fiscaal, Art Introductie_LH_blz_145)
			ErBnaam = ""
			Fase = 0
			Fase = 32
			lbl_BijzondereCategorien.Text = "Bijzondere categoriën:" & Environment.NewLine & "(Let op: Dit gaat niet over werknemersverzekeringen)"
			' The list is cleared first so a repeated call does not append the thirteen items
			' again. Index 0 is "Niet van toepassing", index 1 is A and so on up to index 12 for
			' L, matching the number stored in Emp(71).
			lst_BijzondereCategorien.Items.Clear()
			lst_BijzondereCategorien.Items.Add("Niet van toepassing")
			lst_BijzondereCategorien.Items.Add("A = Werknemers uitsluitend premieplichtig")
			lst_BijzondereCategorien.Items.Add("B = Werknemers uitsluitend belastingplichtig")
			lst_BijzondereCategorien.Items.Add("C = Belastingplichtig en premieplichtig voor AOW en ANW")
			lst_BijzondereCategorien.Items.Add("D = Belastingplichtig en premieplichtig voor WLZ (AWBZ)")
			lst_BijzondereCategorien.Items.Add("E = Niet belastingplichtig en wel premie voor AOW en ANW")
			lst_BijzondereCategorien.Items.Add("F = Niet belastingplichtig en wel premie voor WLZ (AWBZ)")
			lst_BijzondereCategorien.Items.Add("G = 65+ Uitsluitend premieplichtig")
			lst_BijzondereCategorien.Items.Add("H = 65+ Uitsluitend belastingplichtig")
			lst_BijzondereCategorien.Items.Add("I = 65+ Belastingplichtig en premie voor ANW")
			lst_BijzondereCategorien.Items.Add("J = 65+ Belastingplichtig en premie voor WLZ (AWBZ)")
			lst_BijzondereCategorien.Items.Add("K = 65+ Niet belastingplichtig en wel premie voor ANW")
			lst_BijzondereCategorien.Items.Add("L = 65+ Niet belastingplichtig en wel premie voor WLZ (AWBZ)")
			lgs_InkomstenVerhoudingNummer.AddValue(Emp(37))

			Fase = 42

			' reset of= false to reset change message [ADDED 040326]
			Oude = "vanstart"

			' Emp(58) is a string of one-digit flags. Padding it with "0" to at least 21
			' characters, and storing the result back, lets positions 0 to 17 be read without a
			' range error, and missing positions read as 0 (unchecked). For example "12" becomes
			' "12" followed by nineteen zeros.
			Emp(58) = Emp(58).PadRight(21, "0"c)

			' 0=Geen van toepassing 1=Dit is een autokm's sluitende administratie 2=Alleen privé-kilometers worden gehouden [ADDED 040426]
			lst_AutoVanDeZaak.SelectedIndex = ConvertToInt32(Emp(58).Substring(0, 1))

			' Vervoersvergoeding door de werkgever
			chk_VervoerWerkGever.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(1, 1)))

			' Fiscale Carpool (oud)
			chk_CarpoolOud.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(2, 1)))

			' Fiscale Personeelslening
			chk_PersoneelsLening.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(3, 1)))

			' Alleenstaande Ouder (AOW)
			chk_AowAlleenstaandeOuder.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(7, 1)))

			' Wajong
			chk_Wajong.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(8, 1)))

			' Nedeco Art  24 punten c BPV premievrijstelling
			chk_Nedeco.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(10, 1)))

			' Anoniem Tarief
			chk_AnoniemTarief.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(11, 1)))

			' Gemoedsbezwaarde
			chk_GemoedsBezwaarde.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(12, 1)))

			' Prostitutie regeling
			chk_ProstitutieRegeling.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(13, 1)))

			' Afkoop_italique_le_47_cijfers nog niet actief, alleen opname als Boolean
			chk_Afkoop.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(14, 1)))

			' Positions 4, 5, 6, 9, 18, 19 and 20 are skipped in this tab. Position 4 is read in
			' SetTabInstelling.
			chk_RegelingSV.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(15, 1)))
			chk_RegelingLH.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(16, 1)))

			chk_GeenWerkBonus.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(17, 1)))

			' Keuze Zeevarende
			Try
				' Position 21 lies past the padded length, so for a string of exactly 21
				' characters Substring throws. The local Try swallows that, and the checkbox keeps
				' its current state.
				chkZeevarende.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(21, 1)))
			Catch Exc As Exception
				Err.Clear()
			End Try
			Try
				' Position 22 holds "1" to "4" for the four percentage buttons, and any other
				' character selects the not-applicable button. If the string is too short, the
				' exception is swallowed and no button is changed.
				If Emp(58).Substring(22, 1) = "1" Then
					rdbGP80.Checked = True
				ElseIf Emp(58).Substring(22, 1) = "2" Then
					rdbGP70.Checked = True
				ElseIf Emp(58).Substring(22, 1) = "3" Then
					rdbGP60.Checked = True
				ElseIf Emp(58).Substring(22, 1) = "4" Then
					rdbGP8085100.Checked = True
				Else
					rdbGPnvt.Checked = True
				End If
			Catch Exc As Exception
				Err.Clear()
			End Try
			' Twenty spaces are appended only for this read, not stored. Because Emp(58) already
			' has at least 21 characters, positions 23 and 27 are always in range. A flag beyond
			' the real data therefore reads a space instead of throwing.
			chkWgBetaling.Checked = Convert.ToBoolean(ConvertToInt32((Emp(58) + Space(20)).Substring(23, 1)))
			' Uitzendbeding
			ChkIsUitzendbeding.Checked = Convert.ToBoolean(ConvertToInt32((Emp(58) + Space(20)).Substring(27, 1)))


			'----------------------------------

			' New Tax Code (Artist) [ADDED 040407]
			Fase = 46

			' New Employee ================> Already Empty by Init.
			If NweEmp And instellingen.naamKantoor <> "RENVOFEN" Then
				' A new employee starts on the empty entry, except when the office name is
				' "RENVOFEN". In that case the stored code is decoded like an existing employee's.
				lst_LoonHeffingTijdvak1.SelectedIndex = 0

				' Change the coding of ZERO or empty
			ElseIf Val(Emp(60)) = 1 Then
				' Stored "1" maps to index 1 (Niet toepassen) and stored "0" maps to index 2
				' (Toepassen). Anything else, including an empty string (Val gives 0 but it is not
				' "0"), maps to index 0.
				lst_LoonHeffingTijdvak1.SelectedIndex = 1
			ElseIf Emp(60) = "0" Then
				lst_LoonHeffingTijdvak1.SelectedIndex = 2
			Else
				lst_LoonHeffingTijdvak1.SelectedIndex = 0
			End If

			Fase = 48

			'***************
			'Coding is as follows: 0=Empty 1=Niet toepassen 2=Toepassen [ADDED 040407]
			'***************

			' New Tax Code (Code2 = Tijdvak 2) [ADDED 040407]
			If Val(Emp(62)) = 1 Then
				' Change the coding of ZERO or empty
				lst_LoonHeffingTijdvak2.SelectedIndex = 1
			ElseIf Emp(62) = "0" Then
				' Same decoding as Tijdvak 1, without the new-employee case: "0" gives index 2,
				' "1" gives index 1, and "" gives index 0.
				lst_LoonHeffingTijdvak2.SelectedIndex = 2
			Else
				lst_LoonHeffingTijdvak2.SelectedIndex = 0
			End If

			Fase = 50
			' New Tax Code (Code3 = Tijdvak 3) [ADDED 040407]
			If Val(Emp(64)) = 1 Then
				' Change the coding of ZERO or empty
				lst_LoonHeffingTijdvak3.SelectedIndex = 1
			ElseIf Emp(64) = "0" Then
				lst_LoonHeffingTijdvak3.SelectedIndex = 2
			Else
				lst_LoonHeffingTijdvak3.SelectedIndex = 0
			End If

			Fase = 52

			lgs_LoonHeffingTijdvak1.AddValue(Emp(61), False)
			lgs_LoonHeffingTijdvak2.AddValue(Emp(63), False)
			lgs_LoonHeffingTijdvak3.AddValue(Emp(65), False)

			' minimum lngth = 3
			If Emp(66).Length <> 0 Then
				' Only a value starting with "B" or "b" and at least four characters long is
				' loaded, with the letter stripped. For example "B5200" loads "5200". A non-empty
				' value that fails this test leaves the control as it was, while an empty value
				' resets it.
				If Emp(66).Substring(0, 1).ToUpper = "B" And Emp(66).Length > 3 Then
					lgs_BijzonderTariefPercentage.AddValue(Emp(66).Substring(1, Emp(66).Length - 1))
				End If
			Else
				lgs_BijzonderTariefPercentage.Reset()
			End If

			Fase = 54

			Fase = 56

			' The table colour can only be changed while the employee has no slips. When slips
			' exist, the list is disabled and the help button explaining why is shown.
			Dim lstSlips As List(Of Slip) = New SlipService(Pad, WgNr).GetEmployeeSlips(EmpNr, 0)

			' Emp(68) goes through Val first, so an empty or non-numeric value gives index 0.
			lst_TabelKleur.SelectedIndex = ConvertToInt32(Val(Emp(68)))
			lst_TabelKleur.Enabled = Not lstSlips.Any()
			BtnHelpDisabledColor.Visible = lstSlips.Any()

			'Statistiekcode
			cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))


			'-------------------------FISCAAL, LA EN LS
			lst_BijzondereCategorien.SelectedIndex = ConvertToInt32(Emp(71))
			' These fields hold a number, and any non-zero value checks the box. For example "0"
			' leaves it unchecked and "1" checks it.
			chk_ArtiestBinnenland.Checked = Convert.ToBoolean(ConvertToInt32(Emp(72)))
			chk_ArtiestBuitenland.Checked = Convert.ToBoolean(ConvertToInt32(Emp(76)))
			chk_Student.Checked = Convert.ToBoolean(ConvertToInt32(Emp(77)))
			lgs_ArtiestGage.AddValue(Emp(73))
			' Only the exact text "JGK" checks the box. Lowercase or padded text leaves it
			' unchecked.
			If Emp(74) = "JGK" Then chk_JongGehandicapteKorting.Checked = True Else chk_JongGehandicapteKorting.Checked = False

			Fase = 57

			' Val turns "", "0" and non-numeric text into 0, so all of these mean resident of NL
			' with the EU box locked off. "1" means EU resident. Any other code, such as "2",
			' leaves both boxes unchecked with the EU box editable.
			If Val(Emp(69)) = 0 Then           '0 = inwoner van NL
				ChkInwNL.Checked = True        'tab Fiscaal, subtab Werknemer
				ChkInwEu.Checked = False       'tab Fiscaal, subtab Werknemer
				ChkInwEu.Enabled = False       'tab Fiscaal, subtab Werknemer
			ElseIf Emp(69) = "1" Then          '1 = inwoner EU
				ChkInwNL.Checked = False       'tab Fiscaal, subtab Werknemer
				ChkInwEu.Checked = True        'tab Fiscaal, subtab Werknemer
				ChkInwEu.Enabled = True        'tab Fiscaal, subtab Werknemer
			Else
				ChkInwNL.Checked = False       'tab Fiscaal, subtab Werknemer
				ChkInwEu.Checked = False       'tab Fiscaal, subtab Werknemer
				ChkInwEu.Enabled = True        'tab Fiscaal, subtab Werknemer
			End If

			Fase = 58

			chk_Aannemer.Checked = Convert.ToBoolean(ConvertToInt32(Emp(75)))

			' reset of= false to reset change message [ADDED 040326]
			Oude = "vanstart"

			' Sportman/vrouw buitenland

			Fase = 60
			chk_SporterBuitenland.Checked = Convert.ToBoolean(ConvertToInt32(Emp(79)))

			' Oude holds "vanstart" while the controls above are set and is cleared right after
			' the sporter checkbox, so later assignments run with an empty marker.
			Oude = ""

			lgs_SporterBuitenlandGage.AddValue(Emp(88))

			' overslag Kosten voordeel voor premieberekening
			' overslag FiscaalContractLoon berekeningsbasis voor Nihil

			Fase = 61
			lgs_KostenVoordeel.AddValue(Emp(87))
			lgs_FiscaalContractLoon.AddValue(Emp(89))

			Fase = 76
			lgs_LoonLHVorigJaar.AddValue(Emp(108))

		Catch Exc As Exception
			' Any failure ends the method here. Controls after the failing step keep whatever they
			' showed before.
			ErModule = "frm_Werknemer - SetTabFiscaal"
			ErPres()
		End Try
	End Sub

	''' <summary>
	''' Fills the subsidy tab from Emp(80), which holds four one-digit flags in fixed positions 0 to
	''' 3.
	''' </summary>
	Private Sub SetTabSubsidie()
		Try
			ErBnaam = ""
			Fase = 0
			Fase = 35
			' A value shorter than four characters is replaced entirely and stored back as "0000",
			' not padded. For example "10" becomes "0000", so all four boxes come out unchecked.
			If Emp(80).Length < 4 Then Emp(80) = "0000"
			chkLkvOuderen.Checked = Convert.ToBoolean(ConvertToInt32(Emp(80).Substring(0, 1)))
			chkLkvGehandicapt.Checked = Convert.ToBoolean(ConvertToInt32(Emp(80).Substring(1, 1)))
			chkLkvBanenafspraak.Checked = Convert.ToBoolean(ConvertToInt32(Emp(80).Substring(2, 1)))
			chkLkvHerplaatsAgh.Checked = Convert.ToBoolean(ConvertToInt32(Emp(80).Substring(3, 1)))
			Fase = 40
			Fase = 62
		Catch Exc As Exception
			ErModule = "frm_Werknemer - SetTabSubsidie"
			ErPres()
		End Try
	End Sub

	''' <summary>
	''' Fills the settings tab: a value from sociaalInformatie, the deductions via SetInhoudingenWG,
	''' then the insurance and fund flags from Emp(58), Emp(94), Emp(95) and Emp(25).
	''' </summary>
	Private Sub SetTabInstelling()
		Try
			ErBnaam = ""
			Fase = 0
			Fase = 10
			' nietMeenemenOlp is used directly as the combo index, so it must be within the
			' combo's item range.
			cbo_NietMeenemenOlp.SelectedIndex = sociaalInformatie.nietMeenemenOlp
			Fase = 30
			' Called before the flag reads below, so its controls are filled even if one of the
			' later reads fails.
			SetInhoudingenWG()

			' Reads position 4 of Emp(58), which needs at least five characters. SetTabFiscaal
			' pads this field to 21 characters.
			chk_ZwVerzekerd.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(4, 1)))

			Fase = 72

			' Emp(94) holds the employer flags and Emp(95) the employee flags, one digit per
			' position. Position n-1 drives the control numbered n: 0-9 for pension 1-10, 10-19
			' for insurance 11-20, 20-29 for social funds 21-30. Neither field is padded here, so
			' both need at least 30 characters, or the catch ends the method.
			chk_PensioenWgDeel1.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(0, 1)))
			chk_PensioenWgDeel2.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(1, 1)))
			chk_PensioenWgDeel3.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(2, 1)))
			chk_PensioenWgDeel4.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(3, 1)))
			chk_PensioenWgDeel5.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(4, 1)))
			chk_PensioenWgDeel6.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(5, 1)))
			chk_PensioenWgDeel7.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(6, 1)))
			chk_PensioenWgDeel8.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(7, 1)))
			chk_PensioenWgDeel9.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(8, 1)))
			chk_PensioenWgDeel10.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(9, 1)))

			chk_PensioenWnDeel1.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(0, 1)))
			chk_PensioenWnDeel2.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(1, 1)))
			chk_PensioenWnDeel3.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(2, 1)))
			chk_PensioenWnDeel4.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(3, 1)))
			chk_PensioenWnDeel5.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(4, 1)))
			chk_PensioenWnDeel6.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(5, 1)))
			chk_PensioenWnDeel7.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(6, 1)))
			chk_PensioenWnDeel8.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(7, 1)))
			chk_PensioenWnDeel9.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(8, 1)))
			chk_PensioenWnDeel10.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(9, 1)))

			' Employer-side insurance flags 11-20 also come from Emp(94), positions 10 to 19, and
			' drive the "Toepassen" boxes.
			chk_VerzekeringToepassen11.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(10, 1)))
			chk_VerzekeringToepassen12.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(11, 1)))
			chk_VerzekeringToepassen13.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(12, 1)))
			chk_VerzekeringToepassen14.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(13, 1)))
			chk_VerzekeringToepassen15.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(14, 1)))
			chk_VerzekeringToepassen16.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(15, 1)))
			chk_VerzekeringToepassen17.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(16, 1)))

			chk_VerzekeringToepassen18.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(17, 1)))
			chk_VerzekeringToepassen19.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(18, 1)))
			chk_VerzekeringToepassen20.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(19, 1)))

			chk_VerzekeringWnDeel11.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(10, 1)))
			chk_VerzekeringWnDeel12.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(11, 1)))
			chk_VerzekeringWnDeel13.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(12, 1)))
			chk_VerzekeringWnDeel14.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(13, 1)))
			chk_VerzekeringWnDeel15.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(14, 1)))
			chk_VerzekeringWnDeel16.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(15, 1)))
			chk_VerzekeringWnDeel17.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(16, 1)))
			chk_VerzekeringWnDeel18.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(17, 1)))
			chk_VerzekeringWnDeel19.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(18, 1)))
			chk_VerzekeringWnDeel20.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(19, 1)))

			' Positions 20 to 29 of Emp(94) and Emp(95) are the last ones read, for social funds
			' 21 to 30.
			chk_SocialeFondsenWgDeel21.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(20, 1)))
			chk_SocialeFondsenWgDeel22.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(21, 1)))
			chk_SocialeFondsenWgDeel23.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(22, 1)))
			chk_SocialeFondsenWgDeel24.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(23, 1)))
			chk_SocialeFondsenWgDeel25.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(24, 1)))
			chk_SocialeFondsenWgDeel26.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(25, 1)))
			chk_SocialeFondsenWgDeel27.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(26, 1)))
			chk_SocialeFondsenWgDeel28.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(27, 1)))
			chk_SocialeFondsenWgDeel29.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(28, 1)))
			chk_SocialeFondsenWgDeel30.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(29, 1)))

			chk_SocialeFondsenWnDeel21.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(20, 1)))
			chk_SocialeFondsenWnDeel22.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(21, 1)))
			chk_SocialeFondsenWnDeel23.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(22, 1)))
			chk_SocialeFondsenWnDeel24.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(23, 1)))
			chk_SocialeFondsenWnDeel25.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(24, 1)))
			chk_SocialeFondsenWnDeel26.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(25, 1)))
			chk_SocialeFondsenWnDeel27.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(26, 1)))
			chk_SocialeFondsenWnDeel28.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(27, 1)))
			chk_SocialeFondsenWnDeel29.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(28, 1)))
			chk_SocialeFondsenWnDeel30.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(29, 1)))


			' EINDE NIEUWE WG
			'-----------------------------verzekering_na-------------------
			Fase = 26
			' Codes 1 and 3 check the skip box. Any other value, including "", 0 or 2, clears it.
			If Val(Emp(25)) = 1 Or Val(Emp(25)) = 3 Then
				chk_WnOverslaan.Checked = True
			Else
				chk_WnOverslaan.Checked = False
			End If
			' EINDE samrland nettolonregeling NIEUWE WN
			Fase = 30
			Fase = 35
			' Emp(38) is shown trimmed, and the stored value itself is left unchanged.
			txtWwPdfSpec.Text = Emp(38).Trim
		Catch Exc As Exception
			' As in the other two procedures, ErModule names this method before ErPres is called.
			ErModule = "frm_Werknemer - SetTabInstelling"
			ErPres()
		End Try
	End Sub

End Class
