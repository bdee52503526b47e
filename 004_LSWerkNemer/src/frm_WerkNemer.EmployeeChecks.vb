' Validates the employee currently on the form before it is accepted, running one fixed sequence
' of checks and returning True only when every blocking check passes. A failing check shows a
' message, usually switches to the relevant tab and control, and returns False. In some checks the
' user can instead accept an automatic correction, which sets the local Wijzig flag. That flag
' later decides whether an unnamed record gets a placeholder surname and index entry, and whether
' the special-pay check runs at all. The checks read and sometimes overwrite the shared Emp and WG
' field arrays directly, and they advance the shared Fase field so the catch block can report how
' far validation got.
Imports System.Data.OleDb
Imports System.IO


Imports System.Drawing.Size
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.DataFormats
Imports LogiSal.SelnoDorDateBox
Imports SelnoDor
Imports LS_WerkNemer.WerknemerGeneral
Imports System.Windows.Forms.LinkLabel
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Mail

Partial Public Class frm_WerkNemer
    Inherits Form
#Region "Employee routines"
    ''' <summary>
    ''' Returns False as soon as one check blocks saving. Any unexpected exception is reported
    ''' through ErModule and ErPres and also yields False, so callers only ever see True or False.
    ''' </summary>
    Private Function EmployeeChecks() As Boolean
        ' Filled by BerekenLeefTijd as an output argument; it is only read when that call reports
        ' success.
        Dim LeeftijdOfJaren As Integer

        ' Becomes True when the user lets the code correct a field automatically (Cancel on the
        ' date prompts). It is passed on to LoonHeffingChecks, drives the placeholder-name step,
        ' and switches off the special-pay check.
        Dim Wijzig As Boolean = False
        Try

            ' Resets the shared progress state first, so an error report never shows a stage left
            ' over from an earlier run.
            ErBnaam = ""
            Fase = 0
            ' RoosterCheck runs first; if it leaves AllesNaarVPmeld set, validation stops here
            ' without showing a message of its own.
            RoosterCheck()
            If AllesNaarVPmeld Then
                Return False
            End If

            ' Only OK blocks the save; Cancel lets a construction-pension employee through without
            ' a construction job code.
            If PensBouw = True Then
                If lgs_BouwBeroepsCode.IsEmpty Then
                    If MessageBox.Show("Veld 'Bouw beroepcode' is verplicht bij Bouw", SelnoDor.GeneralFunctions.applicationTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) <> DialogResult.Cancel Then
                        tbc_WerkNemer.SelectedTab = tpg_CAO
                        lgs_BouwBeroepsCode.Focus()
                        Return False
                    End If
                End If
            End If


            Fase = 4
            ''Geboortedatum check
            If lgs_GeboorteDatum.IsEmpty Then
                ' The buttons work the other way round from most prompts: Cancel fills in
                ' 01-01-1970, stores it in Emp(10) and recalculates the generation-pact
                ' percentages, while OK sends the user back to the empty field.
                If MessageBox.Show("Geboortedatum moet gevuld zijn.", "Datumcontrole", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.Cancel Then
                    lgs_GeboorteDatum.AddValue("01-01-1970")
                    Emp(10) = lgs_GeboorteDatum.DatumAsForFile
                    GeneratiepactPercentages()
                    Wijzig = True
                Else
                    tbc_WerkNemer.SelectedTab = tpg_Algemeen
                    lgs_GeboorteDatum.Select()
                    Return False
                End If
            End If

            ' This is only a warning; an employee younger than 13 is still accepted. If the age
            ' cannot be calculated, no warning is shown.
            If BerekenLeefTijd(lgs_GeboorteDatum.DatumAsFormatted, Date.Today, LeeftijdOfJaren) Then
                If LeeftijdOfJaren < 13 Then
                    MessageBox.Show("Waarschuwing, deze werknemer mag officieel nog niet werken.", SelnoDor.GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            ''Datum in dienst check
            Fase = 6
            ' A start date is always required because the later date and year checks compare
            ' against it.
            If lgs_DatumInDienst.IsEmpty Then
                MessageBox.Show("Veld 'Datum in dienst' is verplicht.", "Datumcontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Algemeen
                lgs_DatumInDienst.Select()
                Return False
            Else
                ' Index 1 of the dismissal list is the "yes" choice named in the message, so a
                ' dismissed employee must have an exit date.
                If lst_Ontslag.SelectedIndex = 1 And lgs_DatumUitDienst.IsEmpty Then
                    MessageBox.Show("Als 'ontslagen/uit dienst' op ja staat mag het veld 'Datum uit dienst' niet leeg zijn", SelnoDor.GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_DatumUitDienst.Select()
                    Return False

                End If
            End If
            Fase = 7

            ''Datum uit en eind dienst check (datum x <= y)
            If lgs_DatumUitDienst.IsEmpty = False Then
                ' A True result from ControleOpDatum leads to the message that the exit date must
                ' be on or after the start date. Cancel copies the start date text over the exit
                ' date, so both become the same day.
                If lgs_DatumUitDienst.ControleOpDatum(lgs_DatumInDienst.DatumAsDate, CheckOpties.groterAls) Then
                    If MessageBox.Show("Datum uit dienst moet zijn op of na datum in dienst.", "Datum uit dienst", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                        Wijzig = True
                        lgs_DatumUitDienst.Text = lgs_DatumInDienst.Text
                    Else
                        tbc_WerkNemer.SelectedTab = tpg_Algemeen
                        lgs_DatumUitDienst.Select()
                        Return False
                    End If
                End If
            End If
            Fase = 8
            If lgs_DatumEindContract.IsEmpty = False Then
                ' Same rule and the same Cancel correction as for the exit date, applied here to
                ' the contract end date.
                If lgs_DatumEindContract.ControleOpDatum(lgs_DatumInDienst.DatumAsDate, CheckOpties.groterAls) Then
                    If MessageBox.Show("Datum eind contract moet zijn op of na datum in dienst.", "Datum eind contract", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                        Wijzig = True
                        lgs_DatumEindContract.Text = lgs_DatumInDienst.Text
                    Else
                        tbc_WerkNemer.SelectedTab = tpg_Algemeen
                        lgs_DatumEindContract.Select()
                        Return False
                    End If
                End If
            End If

            Fase = 10
            ''LoonHeffing controle
            If Not LoonHeffingChecks(Wijzig) Then
                Return False
            End If
            Fase = 14
            ''Geboorte jaar controle.
            If lgs_GeboorteDatum.ControleOpJaar(Integer.Parse(instellingen.boekJaar), CheckOpties.kleinerAls) Then
                MessageBox.Show("Geboortejaar is groter dan dit jaar.", SelnoDor.GeneralFunctions.LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Algemeen
                lgs_GeboorteDatum.Select()
                Return False
            End If
            ' kleinerEnGelijkAan also rejects a birth year equal to the start year. For example,
            ' born in 2005 and hired in 2005 is blocked.
            If lgs_GeboorteDatum.ControleOpJaar(lgs_DatumInDienst.DatumAsJaar, CheckOpties.kleinerEnGelijkAan) Then
                MessageBox.Show("Geboortejaar is gelijk aan of groter dan jaar in dienst.", SelnoDor.GeneralFunctions.LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Algemeen
                lgs_GeboorteDatum.Select()
                Return False
            End If

            Fase = 18
            ' The first two characters of the selected item are the income code. For the listed
            ' codes, at least one employee insurance must be off. Yes returns so the user can fix
            ' it; No accepts the combination.
            If cbo_InkomensCode.SelectedIndex >= 0 Then
                Select Case cbo_InkomensCode.SelectedItem.ToString.Substring(0, 2)
                    Case "17", "21", "22", "23", "24", "34", "36", "37", "42", "43", "45", "52"
                        If ControleerWnVerzekeringen() = False Then
                            If MessageBox.Show("Er is voor geen enkele werknemersverzekering sprake van verzekeringsplicht indien Code soort inkomstenverhouding gelijk is aan 17, 21 t/m 24 , 34, 36, 37, 42, 43, 45 of 52." &
                            Environment.NewLine & "Zolang u deze instellingen behoudt, kunt u geen loonaangifte maken voor deze werknemer. Wilt u dit nu aanpassen?", "Combinatie niet mogelijk.",
                            MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then

                                Return False
                            End If
                        End If
                End Select
            End If

            ''Inkomenscode controle
            Fase = 185
            ' SetInkomensCode turns the stored code in Emp(70) into a list index, so a different
            ' index means the user changed the code. Bookings are detected by file name: for WgNr
            ' "12" and EmpNr "5" the path checked is Pad & "12\12SL5.dat". The default button is
            ' No, so pressing Enter keeps the new code.
            If cbo_InkomensCode.SelectedIndex <> SetInkomensCode(Emp(70)) Then
                If File.Exists(Pad & WgNr & "\" & WgNr & "SL" & EmpNr & ".dat") Then

                    If MessageBox.Show("U wijzigt Inkomenscode en er zijn al boekingen." & Environment.NewLine &
                        "Deze code wordt bewaard in elke boeking. U dient dus waarschijnlijk alle boekingen aan te passen." & Environment.NewLine &
                        "Wilt u terug (u moet dan zelf de code terugzetten)?",
                            "Inkomenscode", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        Return False
                    End If
                End If
            End If

            Fase = 36
            ' Index 3 is treated as the DGA choice, as the message states. The prompt only appears
            ' for codes below 54 other than 17. Yes stores "17" in Emp(70) and resyncs the combo,
            ' No keeps both values, and Cancel stops validation.
            If cbo_InvloedVerzekeringsPlicht.SelectedIndex = 3 Then ''DGA en dga-behandeling verschillend.
                If cbo_InkomensCode.SelectedIndex >= 0 Then
                    If cbo_InkomensCode.Text.Substring(0, 2) <> "17" Then
                        If Val(cbo_InkomensCode.Text.Substring(0, 2)) < 54 Then
                            Dim Result As DialogResult = MessageBox.Show("U heeft DGA op tab sociaal op aan staan" & Environment.NewLine &
                        "terwijl de inkomenscode niet op 17 staat." & Environment.NewLine &
                        "Een DGA-behandeling is uitsluitend afhankelijk van de inkomenscode!" & Environment.NewLine &
                        "Wilt u de inkomenscode op 17 hebben?", "DGA", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
                            If Result = DialogResult.Yes Then
                                Emp(70) = "17"
                                cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
                            ElseIf Result = DialogResult.Cancel Then
                                Return False
                            End If
                        End If
                    End If
                End If
                '== Controle invloed verzekeringsplicht onjuist ingevoerd
            ElseIf cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 0 Then
                ' An income code text shorter than two characters makes Substring throw here. The
                ' error is swallowed and the check is simply skipped.
                Try
                    If cbo_InkomensCode.Text.Substring(0, 2) = "17" Then

                        Messkop = "L1906"
                        Messbody = "U heeft Invloed Verzekeringsplicht niet op DGA staan maar wel ingevuld" & Environment.NewLine &
                        "De inkomenscode staat op 17." & Environment.NewLine &
                        "Dit wordt afgekeurd in de loonaangifte" & Environment.NewLine &
                        "Klik op de HELP knop voor meer informatie" & Environment.NewLine &
                        "U dient dit te corrigeren. Zet desnoods eerst even de inkomenscode op 15. "
                        ' This MessageBox overload takes a help path, which adds a Help button to
                        ' the dialog that opens an explanation page.
                        MessageBox.Show(Me, Messbody, Messkop, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions),
                 "https://www.loonhulp.example/foutcode-l1906-invloed-verzekeringsplicht-en-code-soort-ikv-niet-11-of-15/")
                        Return False
                    End If
                Catch ex As Exception
                    Err.Clear()
                End Try
            End If

            ' CAO codes are compared only on the part before the first "-". InStr is 1-based, so
            ' for "1234-Bouw" Pos1 is 5 and Substring(0, 4) gives "1234". When either value has no
            ' "-", no comparison is made.
            Dim Pos1 As Integer
            Pos1 = InStr(WG(25), "-")
            If Pos1 > 0 Then
                Dim CaoWg As String = WG(25).Substring(0, Pos1 - 1)
                Pos1 = InStr(Emp(45), "-")
                If Pos1 > 0 Then
                    Dim CaoWn = Emp(45).Substring(0, Pos1 - 1)
                    If CaoWg.Trim <> CaoWn.Trim Then
                        ' One character of Emp(58) records that this employee has already been
                        ' asked. Emp(58) must be at least 26 characters long, otherwise Substring
                        ' throws and the catch block returns False.
                        If Emp(58).Substring(25, 1) <> "1" Then
                            Messkop = "CaoCode wijkt af"
                            Messbody = "De CaoCode van werkgever = " & WG(25).Trim & vbCr
                            Messbody = Messbody & "De CaoCode van werknemer = " & Emp(45).Trim & vbCr
                            Messbody = Messbody & "Bij Werkgever tab Diversen zit een knop om de CaoCode te kopieren naar alle werknemers tegelijk." & vbCr
                            Messbody = Messbody & "Deze melding komt maar 1 keer (per werknemer)." & vbCr
                            Messbody = Messbody & "Wilt u nu de CaoCode van werkgever overnemen?"
                            Dim Resultaat As DialogResult = MessageBox.Show(Messbody, Messkop, MessageBoxButtons.YesNo, MessageBoxIcon.Information)

                            ' The flag is set before the answer is checked, so the question is not
                            ' repeated whether the user chose Yes or No.
                            Emp(58) = VervangDeelString(Emp(58), 26, "1")

                            If Resultaat = DialogResult.Yes Then
                                ' Yes copies the whole employer code, including the part after
                                ' "-", into the employee record and the combo.
                                Emp(45) = WG(25)
                                cbo_Cao.Text = Emp(45)
                            End If
                        End If
                    End If
                End If
            End If


            ' Not checked for the DGA choice (index 3). Index 0 of both lists counts as not filled
            ' in. Yes opens the Sociaal tab and blocks saving, while No accepts the empty fields.
            If cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 3 Then
                ''=== Contractduur en arbeidsovereenkomst op Nee en uitzendberoeps verplicht.
                Dim msg As String = ""
                If cboContractDuur.SelectedIndex = 0 And cboAoSchr.SelectedIndex = 0 Then
                    msg = "Contractduur en Arbeidsovereenkomst zijn niet ingevuld."
                ElseIf cboContractDuur.SelectedIndex = 0 Then
                    msg = "Contractduur is niet ingevuld."
                ElseIf cboAoSchr.SelectedIndex = 0 Then
                    msg = "Arbeidsovereenkomst schriftelijk is niet ingevuld."
                End If
                If msg <> "" Then
                    Messkop = "Tarief AWf"
                    Messbody = msg & vbCr & "Tab Sociaal (blok WAB)" & vbCr
                    Messbody = Messbody & "Wilt u dat nu doen?"
                    Dim result As DialogResult = MessageBox.Show(Messbody, Messkop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If result = vbYes Then
                        tbc_WerkNemer.SelectedTab = tpg_Sociaal
                        Return False
                    End If
                End If
            End If

            ' When an automatic correction happened on a record without a surname, a placeholder
            ' surname is set and the employee is added to the index, so the record still gets a
            ' listable entry.
            If Wijzig = True Then
                If Emp(1).Trim = "" Then
                    txt_AchterNaam.Text = "Afgebroken"
                    NieuweEmployeeInIndex()
                End If
            End If

            Fase = 38
            ' Becomes True when no wage code provides the basis needed to derive the special-pay
            ' percentage, and the prompt below depends on it.
            Dim Ontbrekendloon As Boolean = False
            ''== Byzondere Beloningen
            If Val(Emp(72)) = 0 And Val(Emp(76)) = 0 And Val(Emp(75)) = 0 Then
                ' Runs only when no automatic correction was made, and only when Emp(72), Emp(76)
                ' and Emp(75) are all zero.
                If Wijzig = False Then
                    ' Each wage code maps to row Val(code) - 100 of LK(4, …); for example, code
                    ' 105 reads row 5. A "J" at position 10 or 11 in any code ends this check with
                    ' no prompt at all.
                    For i1 As Integer = 1 To WlkLaatste
                        If LK(4, ConvertToInt32(Val(Wlk(1, i1)) - 100)).Substring(10, 1) = "J" Or
                LK(4, ConvertToInt32(Val(Wlk(1, i1)) - 100)).Substring(11, 1) = "J" Then
                            Ontbrekendloon = True
                            Exit For
                        End If
                    Next
                    ' Only when the first loop found nothing is the second scan made, looking for
                    ' a "J" at position 12 or 13. A match, or an employee with no wage codes at
                    ' all, leads to the prompt.
                    If Ontbrekendloon = False Then
                        Fase = 381
                        For i1 As Integer = 1 To WlkLaatste
                            If LK(4, ConvertToInt32(Val(Wlk(1, i1)) - 100)).Substring(12, 1) = "J" Or
                    LK(4, ConvertToInt32(Val(Wlk(1, i1)) - 100)).Substring(13, 1) = "J" Then
                                Ontbrekendloon = True
                                Exit For
                            End If
                        Next
                        Fase = 382
                        If WlkLaatste = 0 Then
                            Ontbrekendloon = True
                        End If

                        ' The prompt also requires Emp(108), Emp(78) and Emp(79) to be zero. Yes
                        ' opens the field for last year's wage; No continues without a value.
                        If Val(Emp(108)) = 0 Then
                            If Ontbrekendloon Then
                                If Val(Emp(72)) = 0 And Val(Emp(76)) = 0 And Val(Emp(75)) = 0 And Val(Emp(78)) = 0 And Val(Emp(79)) = 0 Then
                                    If MessageBox.Show("Er is geen LOON LH VORIG JAAR ingevuld (of %) en er zijn geen looncodes met BRUTO loon aangemaakt." & Environment.NewLine &
                        "Dit betekent LogiSal bij BEREKEN niet automatisch het percentage Byzondere beloningen kan bepalen" & Environment.NewLine &
                        " U wordt geadviseerd een geschat jaarloon in te vullen. Anders krijgt u BEREKEN steeds de vraag wat het % moet zijn." & Environment.NewLine &
                        "Wilt u dat nu doen?", SelnoDor.GeneralFunctions.LI, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                                        tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                                        tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                                        lgs_LoonLHVorigJaar.Select()
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Fase = 383

            Fase = 391
            'bsn
            If lgs_BsnNummer.IsEmpty And chk_AnoniemTarief.Checked = False Then
                ' An empty BSN is allowed for the anonymous tariff. Otherwise, No stores nine
                ' zeros and writes their formatted form to Emp(9), which passes here even though
                ' the message says it will fail in the wage return.
                If MessageBox.Show("BSN: Allemaal nullen mag hier wel maar niet in loonaangifte." & Environment.NewLine &
                    "Wilt u het BSN nu aanpassen?", "BSN", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = vbYes Then
                    tbc_WerkNemer.SelectedTab = tpg_Algemeen
                    lgs_BsnNummer.Select()
                    Return False
                Else
                    lgs_BsnNummer.AddValue("000000000")
                    Emp(9) = lgs_BsnNummer.BsnNummerAsFormatted
                End If
            End If

            Fase = 393
            ' Only the first wage code slot is inspected. A scale salary above zero together with
            ' code 100 in that slot triggers the overwrite warning.
            If Val(Wlk(1, 1)) = 100 And lgs_SchaalSalarisVoltijd.GetalAsInteger > 0 Then
                If MessageBox.Show("U gebruikt looncode 100 EN u heeft een schaalsalaris op de tab loon ed ingevuld. Bij Bereken zal logiSal het schaalsalaris (naar rato) op looncode 100 invullen en daarmee looncode 100 overschrijden." & Environment.NewLine &
                    "Wilt u dit aanpassen?", "Schaalsalaris en looncode", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = vbYes Then
                    tbc_WerkNemer.SelectedTab = tpg_LoonED
                    Return False
                End If
            End If
            Fase = 444
            ''Ibancheck
            If txt_BGOmschrijving.Text.Length > 1 Then
                If txt_BGWaarde.Text.Trim = "" Then
                    MessageBox.Show("U heeft veld WAARDE op tab Extra niet ingevuld. De omschrijving wordt dan ook niet opgenomen.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            ' IBAN/BIC validation is delegated and can block saving.
            If IbanBicCheck() = False Then
                Return False
            End If


            Fase = 448
            'MvGeb
            If cbo_MV.Text = "" Then
                ' An empty choice silently defaults to the first item instead of blocking.
                cbo_MV.SelectedIndex = 0
            End If


            Fase = 451
            If CheckAutoZaakNegatief() = False Then
                Return False
            End If


            Fase = 455
            ''aardarbeidsverhouding
            If Emp(70) = "11" Or Emp(70) = "13" Or Emp(70) = "15" Then
                If cbo_AardArbVerh.SelectedIndex <= 0 Then
                    MessageBox.Show("Aard arbeidsverhouding is verplicht.", SelnoDor.GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_WerkNemer.SelectedTab = tpg_Sociaal
                    cbo_AardArbVerh.Select()
                    Return False
                End If
            ElseIf Emp(70) = "23" Or Emp(70) = "24" Or Emp(70) = "31" Or Emp(70) = "32" Or
                Emp(70) = "33" Or Emp(70) = "34" Or Emp(70) = "35" Or Emp(70) = "36" Then
                If cbo_AardArbVerh.SelectedIndex >= 1 Then
                    MessageBox.Show("U kunt geen aard arbeidsverhouding opgeven als de inkomenscode " & Emp(70) & " is.", SelnoDor.GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If
            ' For code 18 the selected item must match the full text exactly, so a reworded list
            ' entry would fail this check.
            If Emp(70) = "18" Then
                If cbo_AardArbVerh.SelectedIndex < 0 Then
                    MessageBox.Show("U heeft inkomenscode " & Emp(70) & " opgegeven. Aard inkomenscode moet dan ook op 18 staan", SelnoDor.GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_WerkNemer.SelectedTab = tpg_Sociaal
                    cbo_AardArbVerh.Select()
                    Return False
                Else
                    If cbo_AardArbVerh.SelectedItem.ToString <> "18=Publiekrechtelijke aanstelling" Then
                        MessageBox.Show("U heeft inkomenscode " & Emp(70) & " opgegeven. Aard inkomenscode moet dan ook op 18 staan", SelnoDor.GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        tbc_WerkNemer.SelectedTab = tpg_Sociaal
                        cbo_AardArbVerh.Select()
                        Return False
                    End If
                End If
            End If

            ''UitZendFaseUitZendKracht
            Fase = 459
            ' A case-insensitive substring match on Emp(40). Index 0 of the phase list is treated
            ' as empty or not applicable, just like no selection.
            If InStr(Emp(40).ToLower, "uitzendkracht") > 0 Then
                If cbo_UitzendFaseFZ.SelectedIndex <= 0 Then
                    MessageBox.Show("Veld 'Code fase-indeling F&Z' mag niet leeg zijn of op nvt staan.", "Uitzendkracht")
                    tbc_WerkNemer.SelectedTab = tpg_CAO
                    cbo_UitzendFaseFZ.Select()
                    Return False
                End If
            End If
            Fase = 460
            ' Applies when Emp(40) contains "payrol" or when the inlener combo text contains "82".
            ' Only a missing selection (index -1) is rejected.
            If InStr(Emp(40).ToLower, "payrol") > 0 OrElse InStr(cbo_CaoInlener.Text, "82") > 0 Then
                If cbo_CaoInlener.SelectedIndex < 0 Then
                    MessageBox.Show("Veld 'Code CAO inlener' mag niet leeg zijn of op nvt staan.", "Payroller")
                    tbc_WerkNemer.SelectedTab = tpg_CAO
                    cbo_CaoInlener.Select()
                    Return False
                End If
            End If

            Fase = 461
            ' Its result is not used here, so this step cannot stop validation by itself.
            ValideerLkvOuderen()
            Fase = 467
            ' Indexes 4 and 5 are the on-call choices named in the message, and they cannot be
            ' combined with the annual-hours norm.
            If cbo_InvloedVerzekeringsPlicht.SelectedIndex = 4 Or cbo_InvloedVerzekeringsPlicht.SelectedIndex = 5 Then
                If chkJaarurennorm.Checked = True Then
                    MessageBox.Show("Als Jaaruurennorm aan staat kan werknemer geen oproepkracht zijn. ", "Controle WAB/AWf", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    tbc_WerkNemer.SelectedTab = tpg_Sociaal
                    cbo_InvloedVerzekeringsPlicht.Select()
                    Return False
                End If
            End If
            Fase = 468
            ' Text shorter than two characters makes Substring throw. Two spaces are used instead,
            ' so no code below matches and the check is skipped.
            Dim AndCod As String = ""
            Try
                AndCod = cbo_AardArbVerh.Text.Substring(0, 2)
            Catch Er As Exception
                Err.Clear()
                AndCod = "  " 'niets ingevuld.
            End Try
            Dim InkCod As String = ""
            Try
                InkCod = cbo_InkomensCode.Text.Substring(0, 2)
            Catch ex As Exception
                Err.Clear()
                InkCod = "  " 'niets ingevuld.
            End Try
            ' Blocks only when all of the following hold: the arrangement code is in the first
            ' list, the income code is 11, 13 or 15, there is no valid exit date, the weekly hours
            ' are zero, and the choice is not on-call (4 or 5). For example, code 01 with code 15,
            ' no exit date and 0 hours is rejected.
            If AndCod = "01" Or AndCod = "10" Or AndCod = "11" Or AndCod = "82" Or AndCod = "83" Then
                If InkCod = "11" Or InkCod = "13" Or InkCod = "15" Then
                    If Not IsDate(lgs_DatumUitDienst.Text) Then
                        If Val(lgs_UrenWeek.Text) = 0 And cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 4 And cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 5 Then
                            Dim Msg As String = "Als contracturen is NUL dan moet de werknemer een oproepkracht zijn." & vbCr &
                                "U vindt dit op tab Sociaal > Blok WAB > Invloed verzekeringsplicht." & vbCr &
                                "Klik op Help voor complete uitleg."
                            Messkop = "Controle WAB/AWf"
                            MessageBox.Show(Me, Msg, Messkop, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions),
                 "https://support.renvofen.nl/kennisbank/c2041-als-0-contract-uren-dan-moet-indicatie-oproepovereenkomst-op-j")
                            tbc_WerkNemer.SelectedTab = tpg_Sociaal
                            cbo_InvloedVerzekeringsPlicht.Select()
                            Return False
                        End If
                    End If
                End If
            End If
            Fase = 469
            ' Unlike the earlier reads, this Substring is not guarded, so a short income code text
            ' ends in the catch block and returns False.
            If cbo_InkomensCode.Text.Substring(0, 2) = "11" Or cbo_InkomensCode.Text.Substring(0, 2) = "13" Or cbo_InkomensCode.Text.Substring(0, 2) = "15" Then
                ' "00/00/0000" counts as no exit date, and IsDate must also accept the text before
                ' a reason is required.
                If lgs_DatumUitDienst.Text <> "00/00/0000" And IsDate(lgs_DatumUitDienst.Text) Then ''Materie ontslag gekoppelde velden.
                    ' Index 0 means no reason for the end of employment has been chosen.
                    If cboRedenEindeIkv.SelectedIndex = 0 Then
                        MessageBox.Show("U moet een reden einde dienstverband opgeven ivm de loonaangifte. ", "Controle Ontslag", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        tbc_WerkNemer.SelectedTab = tpg_Algemeen
                        ' A failure to focus the list is ignored, so the message and the False
                        ' result still stand.
                        Try
                            cboRedenEindeIkv.Select()
                        Catch ex As Exception
                            Err.Clear()
                        End Try
                        Return False
                    End If

                End If

            End If
            ' Reached only after every check has passed or been accepted by the user.
            Return True
        Catch Er As Exception
            ' Records this method as the source; ErPres reports it together with the current Fase
            ' value, which shows the stage that failed.
            ErModule = "frm_Werknemer - EmployeeChecks"
            ErPres()
            Return False
        End Try


    End Function

#End Region
End Class
