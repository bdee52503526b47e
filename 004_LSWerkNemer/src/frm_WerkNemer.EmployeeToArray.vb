' Copies the employee form's control values into the numbered string fields of the employee
' record, so the record can be stored. EmployeeToArray first copies every field of Emp into the
' TydEmp working array, then rebuilds many TydEmp fields from text boxes, combo boxes, check boxes
' and date and number controls. Some fields are plain text, some are padded fixed-width layouts,
' and some are strings of flag characters. At the end each TydEmp field is compared with Emp;
' differences are written back and Changed is set. Fields this file never assigns keep the values
' copied at the start.
Imports System.Math
Imports Newtonsoft.Json.Linq
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills TydEmp from the form and merges it into Emp. Fase and ErBnaam are updated as it goes,
    ''' so when an exception reaches the Catch block they hold the last step and the date field
    ''' being converted.
    ''' </summary>
    Private Sub EmployeeToArray()
        Try
            ' Cleared so an error report does not show a date label left over from an earlier
            ' call.
            ErBnaam = ""

            Fase = 0
            Dim GeslachtsTekst As String
            Fase = 653

            Dim i As Integer
            ' Starts from a full copy of all 211 fields, so any field not rebuilt below keeps its
            ' stored value and counts as unchanged in the final comparison.
            For i = 1 To 211
                TydEmp(i) = Emp(i)
            Next
            ' The two helper calls come after the copy, so whatever they place in TydEmp is not
            ' overwritten by it before the comparison at the end.
            Fase = 654
            ' Overzetten van Reservering spaarfonds array naar string
            EmployeeReserveringenToArray()
            ' Overzetten van tijdvak totalen array naar string
            EmployeeTotalenToArray()

            Fase = 655
            ' Surname is passed to AddCharToString with width 36 and the end option.
            TydEmp(1) = AddCharToString(txt_AchterNaam.Text, " ", 36, GeneralFunctions.StartPosition.addendmeth, 0)  '1: Werknemer: AchterNaam

            Fase = 6551
            TydEmp(2) = txt_VoorLetters.Text ' Werknemer: VoorLetters
            ' Initials are padded with spaces to 10 characters so the prefix that follows starts
            ' at a fixed position, for example "J." becomes "J." plus eight spaces. Initials
            ' longer than 10 are not cut, so the prefix then starts later.
            While TydEmp(2).Length < 10       'Pos 11
                TydEmp(2) = TydEmp(2) & " "
            End While
            TydEmp(2) = TydEmp(2) & txt_VoorVoegsel.Text '     Werknemer: VoorVoegsel

            TydEmp(3) = txt_Straat.Text ' 3: Straat
            TydEmp(4) = txt_HuisNummer.Text '4: Huisnummer
            TydEmp(5) = txt_Postcode.Text                    ' Postcode
            TydEmp(6) = txt_PlaatsNaam.Text '6: Plaatsnaam

            TydEmp(7) = cbo_Woonland.Text '7: Woonland

            TydEmp(8) = txt_TelefoonNummer.Text '8: Telefoonnummer
            TydEmp(9) = lgs_BsnNummer.BsnNummerAsForFile '9: Werknemer: fiscaalnummer
            ' Each date conversion is preceded by a label plus the raw text, so an exception in
            ' DatumAsForFile leaves the offending value in ErBnaam.
            ErBnaam = "Geboortedatum " & lgs_GeboorteDatum.Text         '10: Geboortedatum
            TydEmp(10) = lgs_GeboorteDatum.DatumAsForFile
            ' Forces a selection so the index written into field 11 is never -1.
            If cbo_BurgerlijkeStaat.SelectedIndex = -1 Then cbo_BurgerlijkeStaat.SelectedIndex = 0

            GeslachtsTekst = "O"

            ' Only index 1 and index 2 give a gender letter; index 0 and no selection both give
            ' "O", so the default set just above is never changed by them.
            If cbo_MV.SelectedIndex = 1 Then
                GeslachtsTekst = "M"
            ElseIf cbo_MV.SelectedIndex = 2 Then
                GeslachtsTekst = "V"
            Else
                GeslachtsTekst = "O"
            End If

            ' Combines marital status index, gender letter and nationality text, for example index
            ' 1 with index 1 gender gives "1M" followed by the nationality text.
            TydEmp(11) = cbo_BurgerlijkeStaat.SelectedIndex & GeslachtsTekst & cbo_Nationaliteit.Text ' codenummer dropdown + M of V code +      11: Werknemer: BurgStaat, Geslacht, Nationaliteit

            TydEmp(13) = txt_Beroep.Text

            ErBnaam = "DdInDienst " & lgs_DatumInDienst.Text 'Werknemer: DatumInDienst '14
            TydEmp(14) = lgs_DatumInDienst.DatumAsForFile            'Werknemer: DatumInDienst '14
            ErBnaam = "DdEindContract " & lgs_DatumEindContract.Text 'Werknemer: DatumEindContract '15
            TydEmp(15) = lgs_DatumEindContract.DatumAsForFile   'Werknemer: DatumEindContract '15

            ' Forces a selection so the department number below is at least 1.
            If cbo_Afdeling.SelectedIndex = -1 Then cbo_Afdeling.SelectedIndex = 0

            ' Stores the department as a one-based number: index 0 becomes "1". It is passed to
            ' AddCharToString with width 2 and the begin option.
            TydEmp(17) = AddCharToString((cbo_Afdeling.SelectedIndex + 1).ToString, " ", 2, GeneralFunctions.StartPosition.addbeginmeth, 0) 'Werknemer: Afdeling '17

            Fase = 6552
            ' Forces a selection so field 18 is a digit and never "-1".
            If lst_Ontslag.SelectedIndex = -1 Then lst_Ontslag.SelectedIndex = 0

            TydEmp(18) = lst_Ontslag.SelectedIndex.ToString 'Werknemer: indicatieActief '18

            ErBnaam = "DdUitDienst " & lgs_DatumUitDienst.Text  'Werknemer: DatumUitDienst '19
            TydEmp(19) = lgs_DatumUitDienst.DatumAsForFile 'Werknemer: DatumUitDienst '19
            ' Only this message is trimmed; the slip message in field 24 is stored as typed.
            TydEmp(20) = txt_Boodschap.Text.Trim 'Werknemer: BoodSchap '20

            TydEmp(22) = txt_BGOmschrijving.Text 'Werknemer: Bruto Ger Omschr 22
            TydEmp(23) = txt_BGWaarde.Text          'Werknemer: Bruto Ger Waarde 23
            TydEmp(24) = txt_BoodschapSlip.Text 'Werknemer: Boodschap, slip

            If chk_WnOverslaan.Checked = True Then                'Werknemer: Overslaan
                ' Convert.ToInt32 of a checked box is 1, so this branch always stores " 1"; the
                ' other branch stores " 0". The field is two characters either way.
                TydEmp(25) = " " & Convert.ToString(Convert.ToInt32(chk_WnOverslaan.Checked))
            Else
                TydEmp(25) = " 0"
            End If

            TydEmp(26) = txt_Email.Text

            TydEmp(28) = txt_IdentiteitsBewijs.Text    ' Werknemer: iDnR

            ' Bank layout: account 34, BIC 11, description 31, print flag 1, beneficiary 20, city
            ' 22, then the three-character code "000", 122 characters when every value fits.
            ' PadRight never shortens, so a longer value shifts every later segment. Only the
            ' account text is not trimmed.
            TydEmp(16) = (lgs_Netto1RekNr.Text).PadRight(34) & txt_Netto1Bic.Text.Trim.PadRight(11) & txt_Netto1Omschrijving.Text.Trim.PadRight(31) & _
                 If(chk_Netto1Printen.Checked = True, "1", "0") & txt_Netto1Begunstigde.Text.Trim.PadRight(20) & txt_Netto1Woonplaats.Text.Trim.PadRight(22) & "000"

            TydEmp(27) = (lgs_Netto2RekNr.Text).PadRight(34) & txt_Netto2Bic.Text.Trim.PadRight(11) & txt_Netto2Omschrijving.Text.Trim.PadRight(31) & _
                If(chk_Netto2Printen.Checked = True, "1", "0") & txt_Netto2Begunstigde.Text.Trim.PadRight(20) & txt_Netto2Woonplaats.Text.Trim.PadRight(22) & "000"
            ' A payroll code selection replaces the trailing "000" with the index plus 100, for
            ' example index 3 gives "103". Index 0 keeps "000". The first net account in field 16
            ' has no such selector and always ends in "000".
            If cbo_LoonCodeTab2.SelectedIndex > 0 Then TydEmp(27) = TydEmp(27).Substring(0, TydEmp(27).Length - 3) & (cbo_LoonCodeTab2.SelectedIndex + 100).ToString

            TydEmp(50) = (lgs_Netto3RekNr.Text).PadRight(34) & txt_Netto3Bic.Text.Trim.PadRight(11) & txt_Netto3Omschrijving.Text.Trim.PadRight(31) & _
                If(chk_Netto3Printen.Checked = True, "1", "0") & txt_Netto3Begunstigde.Text.Trim.PadRight(20) & txt_Netto3Woonplaats.Text.Trim.PadRight(22) & "000"
            If cbo_LoonCodeTab3.SelectedIndex > 0 Then TydEmp(50) = TydEmp(50).Substring(0, TydEmp(50).Length - 3) & (cbo_LoonCodeTab3.SelectedIndex + 100).ToString

            '                                             bic 11,     omschrijving van aantal posities = 31
            TydEmp(21) = (lgs_ReserveRekNr.Text).PadRight(34) & txt_ReserveBic.Text.Trim.PadRight(11) & txt_ReserveOmschrijving.Text.Trim.PadRight(31) & _
                If(chk_ReservePrinten.Checked = True, "1", "0") & txt_ReserveBegunstigde.Text.Trim.PadRight(20) & txt_ReserveWoonplaats.Text.Trim.PadRight(22) & "000"
            If cbo_LoonCodeTab4.SelectedIndex > 0 Then TydEmp(21) = TydEmp(21).Substring(0, TydEmp(21).Length - 3) & (cbo_LoonCodeTab4.SelectedIndex + 100).ToString

            TydEmp(29) = (lgs_LevensloopRekNr.Text).PadRight(34) & txt_LevensloopBic.Text.Trim.PadRight(11) & txt_LevensloopOmschrijving.Text.Trim.PadRight(31) & _
                 If(chk_LevensloopPrinten.Checked = True, "1", "0") & txt_LevensloopBegunstigde.Text.Trim.PadRight(20) & txt_LevensloopWoonplaats.Text.Trim.PadRight(22) & "000"
            If cbo_LoonCodeTab5.SelectedIndex > 0 Then TydEmp(29) = TydEmp(29).Substring(0, TydEmp(29).Length - 3) & (cbo_LoonCodeTab5.SelectedIndex + 100).ToString

            ' Bank-savings account uses the same layout but is stored in field 12, before the name
            ' fields in numbering.
            TydEmp(12) = (lgs_BankSpaarRekNr.Text).PadRight(34) & txt_BankSpaarBic.Text.Trim.PadRight(11) & txt_BankSpaarOmschrijving.Text.Trim.PadRight(31) & _
            If(chk_BankSpaarPrinten.Checked = True, "1", "0") & txt_BankSpaarBegunstigde.Text.Trim.PadRight(20) & txt_BankSpaarWoonplaats.Text.Trim.PadRight(22) & "000"
            If cbo_LoonCodeTab6.SelectedIndex > 0 Then TydEmp(12) = TydEmp(12).Substring(0, TydEmp(12).Length - 3) & (cbo_LoonCodeTab6.SelectedIndex + 100).ToString

            TydEmp(30) = txt_VoorNaam.Text.Trim 'Werknemer: Voornaam '30
            ' Fields 31 to 35 are always blanked, so any earlier content in them is removed on
            ' every save.
            TydEmp(31) = ""
            TydEmp(32) = ""
            TydEmp(33) = ""
            TydEmp(34) = ""
            TydEmp(35) = ""

            ' An empty control stores an empty string and not a formatted zero.
            If Not lgs_InkomstenVerhoudingNummer.IsEmpty Then
                TydEmp(37) = lgs_InkomstenVerhoudingNummer.GetalAsFormatted
            Else
                TydEmp(37) = "" 'Werknemer: InkomstenverhoudingNummer: 37
            End If

            TydEmp(38) = txtWwPdfSpec.Text.Trim
            TydEmp(39) = txt_GeboorteNaam.Text
            ' geboortenaam 25 posities links uitgelijnd, daarna voorvoegsel tot 35 posities
            If TydEmp(39).Length > 25 Then TydEmp(39) = TydEmp(39).Substring(0, 25)
            TydEmp(39) = AddCharToString(TydEmp(39), " ", 25, GeneralFunctions.StartPosition.addendmeth, 0)
            Fase = 6553
            TydEmp(39) = TydEmp(39) & txt_GeboorteNaamVoorVoegsel.Text
            If TydEmp(39).Length > 35 Then TydEmp(39) = TydEmp(39).Substring(0, 35)
            TydEmp(39) = AddCharToString(TydEmp(39), " ", 35, GeneralFunctions.StartPosition.addendmeth, 0)

            Fase = 6554
            TydEmp(40) = cbo_AardArbVerh.Text            'Werknemer: ArbeidsVerhouding '40

            ' GetSociaalGegevens runs after field 40 is set and before field 42 is set.
            Call GetSociaalGegevens()
            Fase = 660
            ' No selection stores "-1", since SelectedIndex is not checked here.
            TydEmp(42) = cbo_UitzendFaseFZ.SelectedIndex.ToString

            Fase = 662
            Call GetOlpGegevens()

            ' After a successful conversion ErBnaam is cleared, so it refers only to a date that
            ' failed.
            ErBnaam = "DdHistInDienst " & lgs_HistorischInDienst.Text
            TydEmp(44) = lgs_HistorischInDienst.DatumAsForFile
            ErBnaam = ""

            TydEmp(45) = cbo_Cao.Text   'Werknemer: cao '45
            TydEmp(46) = cbo_CaoInlener.Text            'Werknemer: caoInlener '46

            Fase = 670
            ' The relation number source depends on which pension flag is set, checked in this
            ' order. When none is set, field 49 keeps the value copied from Emp at the start.
            If PensBouw Or PensUitzend Then
                TydEmp(49) = txt_RenlavioRelatienr.Text.Trim
            ElseIf PensSchoonmaak Then
                TydEmp(49) = txt_RenlavioNrSchoonmaak.Text.Trim
            ElseIf PensDetail Then
                TydEmp(49) = txt_DetailHandelRelatieNummerPensioen.Text.Trim
            End If

            TydEmp(53) = ""
            TydEmp(54) = ""

            Fase = 680

            ' For both construction sectors the annual wage is prefixed with "VEUBEDRAG"; other
            ' sectors store the number alone.
            If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw Then
                TydEmp(57) = "VEUBEDRAG" & lgs_VastJaarLoon.GetalAsFormatted
            Else
                TydEmp(57) = lgs_VastJaarLoon.GetalAsFormatted
            End If

            ' Field 58 is a string of flag characters, one per position when the company-car index
            ' is a single digit. Convert.ToInt32 of each check box gives 1 or 0.
            TydEmp(58) = ""
            TydEmp(58) &= lst_AutoVanDeZaak.SelectedIndex.ToString
            TydEmp(58) &= Convert.ToInt32(chk_VervoerWerkGever.Checked)
            TydEmp(58) &= Convert.ToInt32(chk_CarpoolOud.Checked)

            TydEmp(58) &= Convert.ToInt32(chk_PersoneelsLening.Checked)
            TydEmp(58) &= Convert.ToInt32(chk_ZwVerzekerd.Checked)
            ' Fixed zeros at positions 5, 9, 18 and 19 (zero-based) hold places in the layout that
            ' no control sets.
            TydEmp(58) &= "0"
            TydEmp(58) &= Convert.ToInt32(chkUrenGrensAwf.Checked)
            TydEmp(58) &= Convert.ToInt32(chk_AowAlleenstaandeOuder.Checked)
            TydEmp(58) &= Convert.ToInt32(chk_Wajong.Checked)

            TydEmp(58) &= "0"
            TydEmp(58) &= Convert.ToInt32(chk_Nedeco.Checked)
            TydEmp(58) &= Convert.ToInt32(chk_AnoniemTarief.Checked)
            TydEmp(58) &= Convert.ToInt32(chk_GemoedsBezwaarde.Checked)
            TydEmp(58) &= Convert.ToInt32(chk_ProstitutieRegeling.Checked)
            TydEmp(58) &= Convert.ToInt32(chk_Afkoop.Checked)
            TydEmp(58) &= Convert.ToInt32(chk_RegelingSV.Checked)
            TydEmp(58) &= Convert.ToInt32(chk_RegelingLH.Checked)
            TydEmp(58) &= Convert.ToInt32(chk_GeenWerkBonus.Checked)

            TydEmp(58) &= "0"

            TydEmp(58) &= "0"
            ' Position 20 is copied from the stored Emp(58), so that flag is kept as it was and
            ' not edited on this form. Emp(58) must be at least 26 characters, or Substring throws
            ' and the Catch block runs.
            TydEmp(58) &= Emp(58).Substring(20, 1)
            TydEmp(58) &= Convert.ToInt32(chkZeevarende.Checked)

            ' Pension-percentage choice becomes one code character at position 22: 1 to 4 for the
            ' four options, 0 when none is checked.
            If rdbGP80.Checked Then
                TydEmp(58) &= "1"
            ElseIf rdbGP70.Checked Then
                TydEmp(58) &= "2"
            ElseIf rdbGP60.Checked Then
                TydEmp(58) &= "3"
            ElseIf rdbGP8085100.Checked Then
                TydEmp(58) &= "4"
            Else
                TydEmp(58) &= "0"
            End If
            Fase = 700
            TydEmp(58) &= Convert.ToInt32(chkWgBetaling.Checked)
            If chkEmailInUpa.Checked = True Then
                TydEmp(58) &= "1"
            Else
                TydEmp(58) &= "0"
            End If
            ' Position 25 is also carried over unchanged from the stored value.
            TydEmp(58) &= Emp(58).Substring(25, 1)
            TydEmp(58) &= Convert.ToInt32(chkJongereHoog.Checked)
            TydEmp(58) &= Convert.ToInt32(ChkIsUitzendbeding.Checked)
            ' Pads with "0" to 40 characters so later positions exist and read as off.
            While TydEmp(58).Length < 40
                TydEmp(58) &= "0"
            End While

            ' Loonheffing
            TydEmp(56) = Convert.ToString(Convert.ToInt32(chk_GeenLoonheffing.Checked))
            Fase = 710

            ' Three-state value: index 1 stores "1", index 2 stores "0", and index 0 or no
            ' selection stores an empty string. Fields 62 and 64 follow the same rule.
            If lst_LoonHeffingTijdvak1.SelectedIndex = 1 Then
                TydEmp(60) = "1" 'Werknemer: loonheffingToepassen
            ElseIf lst_LoonHeffingTijdvak1.SelectedIndex = 2 Then
                TydEmp(60) = "0"
            Else
                TydEmp(60) = ""
            End If

            If lst_LoonHeffingTijdvak2.SelectedIndex = 1 Then
                TydEmp(62) = "1"
            ElseIf lst_LoonHeffingTijdvak2.SelectedIndex = 2 Then
                TydEmp(62) = "0"
            Else
                TydEmp(62) = ""
            End If

            If lst_LoonHeffingTijdvak3.SelectedIndex = 1 Then
                TydEmp(64) = "1"
            ElseIf lst_LoonHeffingTijdvak3.SelectedIndex = 2 Then
                TydEmp(64) = "0"
            Else
                TydEmp(64) = ""
            End If

            Fase = 720
            ErBnaam = "lhkorting 1 " & lgs_LoonHeffingTijdvak1.Text
            ' The first date is always converted; the second and third store "__/__" when left
            ' empty instead of being converted.
            TydEmp(61) = lgs_LoonHeffingTijdvak1.DatumAsForFile

            If lgs_LoonHeffingTijdvak2.IsEmpty Then
                TydEmp(63) = "__/__"
            Else
                ErBnaam = "lhkorting 2 " & lgs_LoonHeffingTijdvak2.Text
                TydEmp(63) = lgs_LoonHeffingTijdvak2.DatumAsForFile
            End If

            If lgs_LoonHeffingTijdvak3.IsEmpty Then
                TydEmp(65) = "__/__"
            Else
                ErBnaam = "lhkorting 3 " & lgs_LoonHeffingTijdvak3.Text
                TydEmp(65) = lgs_LoonHeffingTijdvak3.DatumAsForFile
            End If
            ErBnaam = ""

            Fase = 730
            ' A percentage is stored, prefixed with "b", only when the text is longer than one
            ' character; otherwise the field is empty.
            If lgs_BijzonderTariefPercentage.Text.Length > 1 Then
                TydEmp(66) = "b" & lgs_BijzonderTariefPercentage.GetalAsFormatted            'Werknemer: BijzonderPercentage
            Else
                TydEmp(66) = ""
            End If

            TydEmp(68) = lst_TabelKleur.SelectedIndex.ToString               ' kleurcode
            ' Residence code: 0 for the Netherlands box, 1 for the EU box, 2 otherwise. When both
            ' boxes are checked the Netherlands box wins because it is tested first.
            If ChkInwNL.Checked Then
                TydEmp(69) = "0"
            ElseIf ChkInwEu.Checked Then
                TydEmp(69) = "1"
            Else
                TydEmp(69) = "2"
            End If
            ' Keeps only the first two characters of the selected income code text; with no
            ' selection the field is empty.
            TydEmp(70) = If(cbo_InkomensCode.SelectedIndex >= 0, cbo_InkomensCode.Text.Substring(0, 2), "") 'Werknemer: inkomensCode '70
            TydEmp(71) = lst_BijzondereCategorien.SelectedIndex.ToString  'Werknemer: bijzondereCategorie '71
            TydEmp(72) = Convert.ToString(Convert.ToInt32(chk_ArtiestBinnenland.Checked))      'Werknemer: artiestBinnenland '72
            TydEmp(73) = lgs_ArtiestGage.GetalAsFormatted  'Werknemer: artiestGage '73

            Fase = 740
            If chk_JongGehandicapteKorting.Checked Then
                TydEmp(74) = "JGK" 'Werknemer: Jong gehandicapte korting '74
            Else
                TydEmp(74) = "N" 'Werknemer: Jong gehandicapte korting '74
            End If

            TydEmp(75) = Convert.ToString(Convert.ToInt32(chk_Aannemer.Checked))      'Werknemer: aannemer '75
            TydEmp(76) = Convert.ToString(Convert.ToInt32(chk_ArtiestBuitenland.Checked))     'Werknemer: artiestBuitenland '76
            TydEmp(77) = Convert.ToString(Convert.ToInt32(chk_Student.Checked))      'Werknemer: student '77
            TydEmp(78) = ""
            TydEmp(79) = Convert.ToString(Convert.ToInt32(chk_SporterBuitenland.Checked))      'Werknemer: sporterBuitenland '79

            Fase = 750

            ' Four flag characters in fixed order, for example only the first and last boxes
            ' checked give "1001".
            TydEmp(80) = Convert.ToString(Convert.ToInt32(chkLkvOuderen.Checked))
            TydEmp(80) &= Convert.ToString(Convert.ToInt32(chkLkvGehandicapt.Checked))
            TydEmp(80) &= Convert.ToString(Convert.ToInt32(chkLkvBanenafspraak.Checked))
            TydEmp(80) &= Convert.ToString(Convert.ToInt32(chkLkvHerplaatsAgh.Checked))

            TydEmp(87) = lgs_KostenVoordeel.GetalAsFormatted         'Werknemer: kostenVoordeel
            TydEmp(88) = lgs_SporterBuitenlandGage.GetalAsFormatted       'Werknemer: sporterBuitenlandGage
            TydEmp(89) = lgs_FiscaalContractLoon.GetalAsFormatted  'Werknemer: fiscaalContractLoon
            Fase = 760
            TydEmp(90) = lst_TabelPeriode.SelectedIndex.ToString '90

            ' Stores the formatted salary only when the control is not empty and its integer value
            ' is not zero; otherwise a single space.
            If Not lgs_SchaalSalarisVoltijd.IsEmpty And lgs_SchaalSalarisVoltijd.GetalAsInteger <> 0 Then
                TydEmp(91) = lgs_SchaalSalarisVoltijd.GetalAsFormatted            'Werknemer: schaalSalarisVoltijd '91
            Else
                TydEmp(91) = " "         'Werknemer: schaalSalarisVoltijd '91
            End If

            TydEmp(92) = lgs_LoonDagenWeek.GetalAsFormatted       'Werknemer: loondagenWeek '92
            TydEmp(93) = lgs_UrenWeek.GetalAsFormatted            'Werknemer: uren per week '93

            TydEmp(97) = lgs_AfwijkendBrutoUurLoon.GetalAsFormatted 'Werknemer: afwijkende bruto uurloon
            TydEmp(98) = lgs_AfwijkendNettoUurLoon.GetalAsFormatted 'Werknemer: afwijkende netto uurloon
            Fase = 770

            Dim PensioenPosWgDeels As String
            Dim PensioenPosWnDeels As String
            ' Builds a 30-character flag string, one 1 or 0 per box: positions 1 to 10 pension, 11
            ' to 20 insurance, 21 to 30 social funds, for the employer share. The employee share
            ' below uses the same layout.
            PensioenPosWgDeels = Convert.ToInt32(chk_PensioenWgDeel1.Checked) & _
                Convert.ToInt32(chk_PensioenWgDeel2.Checked) & Convert.ToInt32(chk_PensioenWgDeel3.Checked) & Convert.ToInt32(chk_PensioenWgDeel4.Checked) & _
                Convert.ToInt32(chk_PensioenWgDeel5.Checked) & Convert.ToInt32(chk_PensioenWgDeel6.Checked) & Convert.ToInt32(chk_PensioenWgDeel7.Checked) & _
                Convert.ToInt32(chk_PensioenWgDeel8.Checked) & Convert.ToInt32(chk_PensioenWgDeel9.Checked) & Convert.ToInt32(chk_PensioenWgDeel10.Checked) &
                Convert.ToInt32(chk_VerzekeringToepassen11.Checked) & Convert.ToInt32(chk_VerzekeringToepassen12.Checked) & Convert.ToInt32(chk_VerzekeringToepassen13.Checked) & Convert.ToInt32(chk_VerzekeringToepassen14.Checked) & Convert.ToInt32(chk_VerzekeringToepassen15.Checked) & Convert.ToInt32(chk_VerzekeringToepassen16.Checked) & Convert.ToInt32(chk_VerzekeringToepassen17.Checked) & Convert.ToInt32(chk_VerzekeringToepassen18.Checked) & Convert.ToInt32(chk_VerzekeringToepassen19.Checked) & Convert.ToInt32(chk_VerzekeringToepassen20.Checked) &
                Convert.ToInt32(chk_SocialeFondsenWgDeel21.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel22.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel23.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel24.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel25.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel26.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel27.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel28.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel29.Checked) & Convert.ToInt32(chk_SocialeFondsenWgDeel30.Checked)
            Fase = 780
            PensioenPosWnDeels = Convert.ToInt32(chk_PensioenWnDeel1.Checked) & _
                Convert.ToInt32(chk_PensioenWnDeel2.Checked) & Convert.ToInt32(chk_PensioenWnDeel3.Checked) & Convert.ToInt32(chk_PensioenWnDeel4.Checked) & _
                Convert.ToInt32(chk_PensioenWnDeel5.Checked) & Convert.ToInt32(chk_PensioenWnDeel6.Checked) & Convert.ToInt32(chk_PensioenWnDeel7.Checked) & _
                Convert.ToInt32(chk_PensioenWnDeel8.Checked) & Convert.ToInt32(chk_PensioenWnDeel9.Checked) & Convert.ToInt32(chk_PensioenWnDeel10.Checked) &
                Convert.ToInt32(chk_VerzekeringWnDeel11.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel12.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel13.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel14.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel15.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel16.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel17.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel18.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel19.Checked) & Convert.ToInt32(chk_VerzekeringWnDeel20.Checked) &
                Convert.ToInt32(chk_SocialeFondsenWnDeel21.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel22.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel23.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel24.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel25.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel26.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel27.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel28.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel29.Checked) & Convert.ToInt32(chk_SocialeFondsenWnDeel30.Checked)
            Fase = 801
            TydEmp(94) = PensioenPosWgDeels ' pensWerkgever
            TydEmp(95) = PensioenPosWnDeels ' pensWerknemer

            Fase = 810
            ' Commits the edits. Every differing field is copied into Emp and sets Changed, and
            ' every TydEmp field is emptied so the next call starts again from the copy of Emp.
            For i = 1 To 211
                If Emp(i) <> TydEmp(i) Then   ' record is gewijzigd: changed flag zetten

                    Changed = True
                    Emp(i) = TydEmp(i) ' wijziging overnemen
                End If
                TydEmp(i) = ""  ' lokaal veld leegmaken

            Next
            Fase = 890
        Catch ex As Exception
            ' An exception before the final loop leaves Emp and Changed untouched. The error is
            ' passed to ErPres with this module name and is not rethrown.
            ErModule = "Empl-frm_Werknemer - EmployeeToArray"
            ErPres()
        End Try

    End Sub

End Class
