' Sets up the salary-calculation form when it opens. It resets per-run state and reads the
' employee with its wage components. It then checks the employer's 30 deduction slots against the
' employee's slot flags for conflicting premium combinations; if one is found, it shows a message,
' sets EmoluStoppen and stops. Otherwise it fills labels, list boxes and the FG2 grid, and builds
' the Wlk wage-line table from the employee's components, from imported hours (UI) when UrenImport
' is set, or from a booked record (BW) when BoekWyz1 is set. Fase is updated before each step, and
' any unexpected exception ends in the catch block that calls ErPres.
Partial Public Class frmEmolu
    Inherits Form

    ''' <summary>
    ''' Runs once per opening of the form, so every flag and counter that another calculation may
    ''' have left set is reset here before anything is read.
    ''' </summary>
    Private Sub FrmEmolu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Ik, Ikl As Integer
        Dim Nmsg As String
        Dim q As Double
        Dim IKP1, IKB, IKS As Integer
        ' crTr is set for an imported line that arrives without a rate, so a rate still has to be
        ' derived for it after the amount is computed.
        Dim crTr As Boolean
        Dim LkBestaat As Boolean
        ' OudeWlk keeps the rate of a Wlk line that already existed before an import row updated
        ' it, so that rate can be put back in field 4 later.
        Dim OudeWlk As String

        Dim i As Integer
        Dim rOP As DataGridViewRowCollection
        Dim j As Integer
        Dim qUur As Double
        ' UwaaiTot sums the counts of booked lines of type 5 or 6 that have "1" at position 30 of
        ' their component text; the sum is subtracted from the displayed hours.
        Dim UwaaiTot As Double
        Dim Bestandje As String

        Try
            'Initialisaties
            ErBnaam = ""
            ' Fase is a progress marker that is overwritten at each step; after an exception it
            ' holds the last step that was started.
            Fase = 2
            InputGedaan = False

            ' StatusInLoad is set here and is not cleared anywhere in this method.
            StatusInLoad = True

            'Laad formulier met standaardteksten
            SetToolTips()

            UrenChanged = False 'Zet de dirty-flag van uren uit

            Fase = 5
            Nmsg = ""
            Fase = 7
            'Reset Booleans
            RechtAowEindMnd = False
            RechtAowPerDatum = False
            RechtAowVorigJaar = False
            UrenVanGuren = 0
            SalAanpasWyzDag = False
            PfzwZiekProc = 100
            Fase = 9
            ' Only slots 1 to 9 of VrijValAlles and ResPay are reset; slot 0 is left as it was.
            For Ik = 1 To 9
                VrijValAlles(Ik) = False
                ResPay(Ik) = ""
            Next Ik
            BepaalSector() 'Bepaal de Sector op deze Datum
            Fase = 120
            ' The employee file name is built from the employer and employee numbers, e.g. WgNr
            ' "12" and EmpNr "7" give "12EM7.DAT"; it is set just before LeesWerknemerBestand is
            ' called.
            Bnaam = WgNr & "EM" & EmpNr & ".DAT"
            LeesWerknemerBestand()
            UniekePeriode = True

            ' Cumulations and wage components must be read before the premium checks and the Wlk
            ' handling below, which all use WG, Emp and LK.
            BepaalPerBeginDatum() 'LEES ALLE CUMULATIES
            LeegmakenSLarray()
            PelsalixLeesEmpLK() 'Verwerkt alle loonkomponenten

            Fase = 1436
            BepaalLoondagen()

            ' EmpUurL is zeroed after the hours are set; it gets its value again from
            ' BepaalUurloonAdhvLK further down, or from Emp(97) in the import branch.
            BepaalUrenInTijdvak(False, False, False) 'Uren
            EmpUurL = 0

            Fase = 140
            ' WaInh1 to WaInh3 receive the 1-based slot numbers of the first three employer slots
            ' with an active sector premium; a fourth match overwrites WaInh3.
            WaInh1 = 0
            WaInh2 = 0
            WaInh3 = 0

            IKB = 0
            IKS = 0
            ' Ikl takes the values 50, 80, …, 920, which is 30 blocks of 30 entries, and IKB
            ' counts them 1 to 30. WG(Ikl+1) = "J" marks an active deduction, WG(Ikl+2) holds its
            ' type text, and character IKB of Emp(94) is "1" when the employee has that deduction.
            ' For example, Ikl = 110 is block 3 and is checked against character 3.
            For Ikl = 50 To 920 Step 30
                IKB = IKB + 1
                ' InStr does not treat "*" as a wildcard, so the search string only matches where
                ' the star follows directly; "WNSWA*" therefore does not match "WNSWAOBASIS*", and
                ' the same rule keeps "WNSZVW*" apart from "WNSZVWV*" below.
                IKP1 = InStr(WG(Ikl + 2), "WNSWA*")
                If IKP1 > 0 And WG(Ikl + 1) = "J" Then
                    ' WaInh slots are filled for every active employer slot of this type, but IKS
                    ' counts only those that the employee also has switched on.
                    If WaInh1 = 0 Then
                        WaInh1 = IKB
                    ElseIf WaInh2 = 0 Then
                        WaInh2 = IKB
                    Else : WaInh3 = IKB
                    End If
                    If Mid(Emp(94), IKB, 1) = "1" Then IKS = IKS + 1
                End If
            Next Ikl
            ' When more than one sector premium is active for both the employer and this employee,
            ' a message is shown and the load ends.
            If IKS > 1 Then
                '11-9-2019: Jalleto 8.079 - extra regels toegevoegd
                Nmsg = "Er staan 2 sectorpremies aan bij deze werkGever EN werkNemer."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "U vindt dit bij Wg > tab Inhoudingen subtab Werknemersverzekeringen."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Dubbelklik een inhouding en controleer bij tab Behoort Tot."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Doe dit bij alle inhoudingen."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Controleer ook op de tab Instelling van Werknemer want ook daar kunnen er 2 aan staan."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Deze bewerking wordt beeindigd."
                MessageBox.Show(Nmsg, "LogiSal Controle",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Refresh()
                Nmsg = "" 'reset boodschap
                ' Exit Sub skips all remaining setup, so the grid, labels and Wlk table are left
                ' unfilled; EmoluStoppen is the only signal left behind.
                EmoluStoppen = True
                Exit Sub
            End If

            Fase = 150
            '13-09-2021 WnsWaOBasis mag maar 1 keer voorkomen.
            IKB = 0
            IKS = 0
            For Ikl = 50 To 920 Step 30
                IKB = IKB + 1
                ' Same slot scan as above. Here the employee flag is part of the condition, and at
                ' most one matching slot is allowed.
                IKP1 = InStr(WG(Ikl + 2), "WNSWAOBASIS*")
                If IKP1 > 0 And WG(Ikl + 1) = "J" _
                    AndAlso Mid(Emp(94), IKB, 1) = "1" Then
                    IKS = IKS + 1
                End If
            Next Ikl
            If IKS > 1 Then
                Nmsg = "Er staan 2 WAOBASIS-premies aan bij deze werkgever. "
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "U vindt dit bij Wg > tab Inhoudingen subtab Werknemersverzekeringen."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Dubbelklik een inhouding en controleer bij tab Behoort Tot."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Doe dit bij alle inhoudingen."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Er mag maximaal 1 WaoBasis voorkomen."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Deze bewerking wordt beeindigd."
                MessageBox.Show(Nmsg, "LogiSal Controle",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Refresh()
                Nmsg = "" 'reset boodschap
                EmoluStoppen = True
                Exit Sub
            End If
            Fase = 160
            '13-09-2021 WnsWhk mag maar 2 keer voorkomen.
            IKB = 0
            IKS = 0
            For Ikl = 50 To 920 Step 30
                IKB = IKB + 1
                ' This check allows up to two matching slots; the load stops only at three or
                ' more.
                IKP1 = ConvertToInt32(InStr(WG(Ikl + 2), "WNSWHK*"))
                If IKP1 > 0 And WG(Ikl + 1) = "J" _
                    AndAlso Mid(Emp(94), IKB, 1) = "1" Then
                    IKS = IKS + 1
                End If
            Next Ikl
            If IKS > 2 Then
                Nmsg = "Er staan 3 WHK-premies aan bij deze werkgever. "
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "U vindt dit bij Wg > tab Inhoudingen subtab Werknemersverzekeringen."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Dubbelklik een inhouding en controleer bij tab Behoort Tot."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Doe dit bij alle inhoudingen."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Er mogen maximaal 2 Whk voorkomen."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Deze bewerking wordt beeindigd."
                MessageBox.Show(Nmsg, "LogiSal Controle",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Refresh()
                Nmsg = "" 'reset boodschap
                EmoluStoppen = True
                Exit Sub
            End If
            Fase = 160
            IKB = 0
            IKS = 0
            For Ikl = 50 To 920 Step 30
                IKB = IKB + 1
                ' Same single-occurrence check, applied to the type text "WNSWE*".
                IKP1 = InStr(WG(Ikl + 2), "WNSWE*")
                If IKP1 > 0 And WG(Ikl + 1) = "J" _
                    AndAlso Mid(Emp(94), IKB, 1) = "1" Then
                    IKS = IKS + 1
                End If
            Next Ikl
            If IKS > 1 Then
                Nmsg = "Er staan 2 AWF-premies (WE) aan bij deze werkgever. "
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "U vindt dit bij Wg > tab Inhoudingen subtab Werknemersverzekeringen."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Dubbelklik een inhouding en controleer bij tab Behoort Tot."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Doe dit bij alle inhoudingen."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Er mag maximaal 1 WaoBasis voorkomen."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Deze bewerking wordt beeindigd."
                MessageBox.Show(Nmsg, "LogiSal Controle",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Refresh()
                Nmsg = "" 'reset boodschap
                EmoluStoppen = True
                Exit Sub
            End If

            '-----SECTOREN -------
            Fase = 170
            IKS = 0
            IKB = 0
            For Ikl = 50 To 920 Step 30
                IKB = IKB + 1
                ' More than one active ZVW slot for the employee stops the load.
                IKP1 = InStr(WG(Ikl + 2), "WNSZVW*")
                If IKP1 > 0 And WG(Ikl + 1) = "J" _
                    AndAlso Mid(Emp(94), IKB, 1) = "1" Then
                    IKS = IKS + 1
                End If
            Next Ikl
            If IKS > 1 Then
                Nmsg = "Er staan 2 ZVW-premies aan bij deze werknemer."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Controleer eerst bij Werkgever > Print > kijk op pagina 3 bij regel Soort."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Controleer ook op de tab Instelling van Werknemer."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Deze bewerking wordt beeindigd."
                MessageBox.Show(Nmsg, "LogiSal Controle",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Refresh()
                Nmsg = "" 'reset boodschap
                EmoluStoppen = True
                Exit Sub
            End If
            Fase = 170
            IKS = 0
            IKB = 0
            ' This second pass only asks whether any ZVW slot is on, so it stops at the first
            ' match and sets IKS to 1 instead of counting.
            For Ikl = 50 To 920 Step 30
                IKB = IKB + 1
                IKP1 = InStr(WG(Ikl + 2), "WNSZVW*")
                If IKP1 > 0 And WG(Ikl + 1) = "J" _
                    AndAlso Mid(Emp(94), IKB, 1) = "1" Then
                    IKS = 1
                    Exit For
                End If
            Next Ikl
            ' For this combination the load goes on. The note is stored in KopTekst, which takes
            ' precedence over the help text when the header label is filled further down.
            If IKS = 1 AndAlso sociaalInformatie.invloedVerzekeringsPlicht = 3 Then
                Nmsg = "Dit is een DGA en Zvw-hoog staat aan."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Dat kan goed zijn maar voor zekerheid tonen wij deze melding."
                Nmsg = Nmsg & Environment.NewLine
                KopTekst = Nmsg
                Me.Refresh()
            End If
            '-----EINDE SECTOREN ------
            Fase = 200
            IKS = 0
            IKB = 0
            For Ikl = 50 To 920 Step 30
                IKB = IKB + 1
                IKP1 = InStr(WG(Ikl + 2), "WNSZVWV*")
                If IKP1 > 0 And WG(Ikl + 1) = "J" _
                    AndAlso Mid(Emp(94), IKB, 1) = "1" Then
                    IKS = IKS + 1
                End If
            Next Ikl
            If IKS > 1 Then
                Nmsg = "Er staan 2 ZVWV-premies aan bij deze werknemer."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Controleer eerst bij Werkgever > Print > kijk op pagina 3 bij regel Soort."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Controleer ook op de tab Instelling van Werknemer."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Deze bewerking wordt beeindigd."
                MessageBox.Show(Nmsg, "LogiSal Controle",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Refresh()
                Nmsg = "" 'reset boodschap
                EmoluStoppen = True
                Exit Sub
            End If

            'Check ZVW hoog en laag gelijktijdig
            Fase = 210
            IKS = 0
            IKB = 0
            ' Each slot is tested for both type texts. Because the two earlier checks allow at
            ' most one ZVW and one ZVWV slot, a total above 1 here means one of each is on.
            For Ikl = 50 To 920 Step 30
                IKB = IKB + 1
                IKP1 = InStr(WG(Ikl + 2), "WNSZVWV*")
                If IKP1 > 0 And WG(Ikl + 1) = "J" _
                    AndAlso Mid(Emp(94), IKB, 1) = "1" Then
                    IKS = IKS + 1
                End If
                IKP1 = InStr(WG(Ikl + 2), "WNSZVW*")
                If IKP1 > 0 And WG(Ikl + 1) = "J" _
                    AndAlso Mid(Emp(94), IKB, 1) = "1" Then
                    IKS = IKS + 1
                End If
            Next Ikl

            ' Unlike the checks above, this one asks the user a question instead of stopping;
            ' answering No keeps both premiums on.
            If IKS > 1 Then
                Nmsg = "Zowel ZvwHoog (wg-heffing) als ZvwLaag (wn-bijdrage) staat aan bij deze werknemer."
                Nmsg = Nmsg & Environment.NewLine
                Nmsg = Nmsg & "Wilt u de ZvwLaag (wn-bijdrage) bij deze werknemer uitzetten?"
                Resp = MsgBox(Nmsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "LogiSal Controle")
                Me.Refresh()
                Nmsg = "" 'reset boodschap
                If Resp = MsgBoxResult.Yes Then
                    'verander ZVW-laag van 1 naar 0
                    IKS = 0
                    IKB = 0
                    ' On Yes, every slot whose type text contains "WNSZVWV*" is set to "0" at
                    ' position IKB in both Emp(94) and Emp(95), whatever its active flag.
                    ' SchrijfEmpStam then stores the changed employee record.
                    For Ikl = 50 To 920 Step 30
                        IKB = IKB + 1
                        IKP1 = InStr(WG(Ikl + 2), "WNSZVWV*")
                        If IKP1 > 0 Then
                            Emp(94) = VervangDeelString(Emp(94), IKB, "0")
                            Emp(95) = VervangDeelString(Emp(95), IKB, "0")
                        End If
                    Next Ikl
                    SchrijfEmpStam()
                End If
            End If

            Fase = 210
            ' Ikl from 350 to 590 covers blocks 11 to 19. The active flag is compared in upper
            ' case here, and an active block with an empty type text stops the load; WG(Ikl)
            ' supplies the deduction name shown in the message.
            For Ikl = 350 To 590 Step 30
                If UCase(WG(Ikl + 1)) = "J" AndAlso WG(Ikl + 2) = "" Then
                    Nmsg = "1 van de Werknemersverzekeringen behoort niet tot een soort."
                    Nmsg = Nmsg & Environment.NewLine
                    Nmsg = Nmsg & "Het gaat om inhouding: " & WG(Ikl)
                    Nmsg = Nmsg & Environment.NewLine
                    Nmsg = Nmsg & "Wilt u dat svp eerst aanpassen via:"
                    Nmsg = Nmsg & Environment.NewLine
                    Nmsg = Nmsg & "Werkgever > Tab inhoudingen > Subtab Werknemersverzekeringen"
                    Nmsg = Nmsg & Environment.NewLine
                    Nmsg = Nmsg & "Dubbelklik de betreffende inhouding en ga naar tab Behoort tot."
                    Nmsg = Nmsg & Environment.NewLine
                    Nmsg = Nmsg & "Deze bewerking wordt beeindigd."
                    MessageBox.Show(Nmsg, "LogiSal Controle",
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Refresh()
                    Nmsg = "" 'reset boodschap
                    EmoluStoppen = True
                    Exit Sub
                End If
            Next Ikl

            Fase = 220
            ' Oude first holds the default help text. It can be replaced by a period-mismatch note
            ' and is finally overridden by KopTekst when that is filled.
            LA2.BackColor = Color.White
            Oude = "Pas eerst uren/overuren aan en daarna loon-/ziektedagen."
            Oude = Oude & Environment.NewLine
            Oude = Oude & "U mag rekenen met dagen in decimalen maar bij de boeking wordt e.e.a. afgerond naar boven. "
            Oude = Oude & Environment.NewLine
            Oude = Oude & "U kunt de looncodes voor deze berekening toevoegen, wijzigen en verwijderen "
            Oude = Oude & "(klik op de looncode). Dit heeft geen effect op de gegevens bij WERKNEMER."
            Oude = Oude & Environment.NewLine
            Oude = Oude & "klik op BEREKEN HET LOON voor de loonberekening met deze looncodes."
            Oude = Oude & Environment.NewLine
            Oude = Oude & "Druk op F2 voor hulp bij diverse combinaties van lonen en overuren (bruto en netto)."
            LA2.Text = Oude

            'Maandloners en periodieke berekeningen in 4 weken
            Fase = 222
            ' Emp(90) is the employee's pay period, coded as in the Tijdvak labels below (0 month,
            ' 1 week, 2 four weeks, 3 quarter, 4 day). The first character of WG(21) is the
            ' employer's return period, with 1 for four weeks and 0 for month. Only these two
            ' mismatches replace the help text.
            If Val(Strings.Left(WG(21), 1)) = 1 And Val(Emp(90)) = 0 Then
                'OPMERKING: Loonaangifte staat op 4weken en het loon van deze werknemer staat op maand.
                Oude = " "
                Oude = Oude & Environment.NewLine
                Oude = Oude & " "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "Opm: Loonaangifte staat op 4weken en het loon van deze werknemer staat op maand."
                LA2.Text = Oude
            End If
            Fase = 224
            If Val(Strings.Left(WG(21), 1)) = 0 And Val(Emp(90)) = 2 Then
                'OPMERKING: Loonaangifte staat op maand en het loon van deze werknemer staat op 4 weken.
                Oude = " "
                Oude = Oude & Environment.NewLine
                Oude = Oude & " "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "Opm: Loonaangifte staat op maand en het loon van deze werknemer staat op 4weken."
                LA2.Text = Oude
            End If

            Fase = 226
            ' A note stored in KopTekst, such as the ZVW remark above, wins over Oude. KopTekst is
            ' cleared after display so it does not carry over to the next load.
            If KopTekst = "" Then
                KopTekst = Oude
            End If
            LA2.Text = KopTekst
            KopTekst = ""

            Fase = 230
            Oude = Trim(Emp(1))
            ' Emp(1) is trimmed before use, but Emp(2) is appended as it is.
            Oude = "Salarisberekening " & ditJaar.ToString & "  Nr. " & EmpNr & " " & Oude & " - " & Emp(2)
            Me.Text = Oude

            Fase = 240
            ' The day count starts from the loonDagen value found by BepaalLoondagen. The import
            ' and booked branches may overwrite the field later.
            GLD.AddValue(DoubleToString(loonDagen))
            DagenGotFocus = loonDagen

            Fase = 250
            ' SelectedIndex is taken straight from codeLagerLoon. A value outside the list raises
            ' ArgumentOutOfRangeException, which ends up in the outer catch.
            lstIncLL.SelectedIndex = sociaalInformatie.codeLagerLoon

            Fase = 270
            'Vul de LK-array in de ListBox
            For Ik = 0 To 99
                lstLK.Items.Add(DoubleToString((Val(LK(1, Ik))) + 100) & " " & LK(2, Ik))
            Next Ik

            Fase = 300
            ' Seven empty four-cell rows are added to FG2; rOP is only a short alias for the row
            ' collection and is released right after.
            Dim row0 As String() = {"", "", "", ""}
            rOP = FG2.Rows      'initialise
            For i = 1 To 7
                rOP.Add(row0)
            Next i
            rOP = Nothing

            With FG2
                .EditMode = DataGridViewEditMode.EditOnEnter
                .Name = "dataGridView1"
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False

                'Changes the HeaderText justification for all columns
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            End With

            Fase = 400
            ' Without an import, lines whose component text has "J" at position 15 or 16 become
            ' counted lines. The count is set to 1, the current amount is kept as the rate in
            ' field 4, and the new amount is rate times LK(7), rounded to 2 decimals; e.g. rate 25
            ' and LK(7) 1.5 give 37.50.
            If UrenImport = False Then 'Input via Werknemerstabblad
                For IKB = 1 To WlkLaatste
                    Fout = 0
                    Oude = LK(4, ConvertToInt32(Wlk(1, IKB)) - 100)
                    If Mid(LK(4, ConvertToInt32(Wlk(1, IKB)) - 100), 15, 1) = "J" Then Fout = 1
                    If Mid(LK(4, ConvertToInt32(Wlk(1, IKB)) - 100), 16, 1) = "J" Then Fout = 1
                    If Fout = 1 Then
                        Fase = 401
                        Wlk(3, IKB) = "1"
                        Wlk(4, IKB) = Wlk(2, IKB) 'vasthouden van deze waarde in 4e veld
                        q = AfrondXDec(Val(Wlk(4, IKB)) * Val(LK(7, ConvertToInt32(Wlk(1, IKB)) - 100)), 2)    'afronden bedrag
                        Wlk(2, IKB) = DoubleToString(q)
                    End If
                Next IKB
            End If

            'Bereken bedrag per 100% werkelijk uurloon
            Fase = 430
            BepaalUurloonAdhvLK()
            Fase = 440
            ' The statutory minimum-wage check is skipped when Emp(77) is 1.
            If Val(Emp(77)) <> 1 Then
                'Hier alleen de wetterlijke bepaling wanneer je een minimumloon moet betalen.
                Dim leeftijdWn, arrayplek As Integer
                Dim minimumloon As Double
                ' The age used as the MinLoon index is capped by AP(47) in July to December or by
                ' AP(46) otherwise. July to December then adds 40, and "83 BBL" adds 100. For
                ' example, age 19 with cap 21 in September gives index 59, and 159 for a BBL
                ' employee.
                leeftijdWn = LeeftijdOpDatum(Emp(10), PerDatum)
                arrayplek = 0
                Fase = 441
                If ConvDatum(PerDatum).Month > 6 Then
                    arrayplek = ConvertToInt32(AP(47))
                Else
                    arrayplek = ConvertToInt32(AP(46))
                End If
                Fase = 442
                If leeftijdWn > arrayplek Then
                    leeftijdWn = arrayplek
                End If
                If ConvDatum(PerDatum).Month > 6 Then
                    leeftijdWn = leeftijdWn + 40
                End If
                Fase = 443
                If Emp(40) = "83 BBL" Then
                    leeftijdWn = leeftijdWn + 100
                End If

                Fase = 444
                ' The period minimum from MinLoon is divided by WG(18) with upward rounding, which
                ' gives an hourly amount to compare against EmpUurL.
                minimumloon = DelingMetAfrondenOmhoog(MinLoon(leeftijdWn), Val(WG(18)))

                Fase = 445
                ' A zero EmpUurL skips the check. The warning text is set only when
                ' TelNettoBrutoLK leaves NW(0) at zero.
                If EmpUurL < minimumloon And EmpUurL <> 0 Then
                    TelNettoBrutoLK()
                    If NW(0) = 0 Then
                        BoodschapTekst = "Uurloon < MinimumUurloon"
                    End If
                End If
            End If

            Fase = 540
            OudeWlk = ""
            If UrenImport Then 'Ingevulde UrenImport
                'Initieer basisloon en basisuren
                BepaalLoondagen()
                ' A non-zero Emp(97) replaces the hourly wage for all import rows that follow.
                If Val(Emp(97)) <> 0 Then EmpUurL = Val(Emp(97))
                IKP1 = 0
                IKB = 0
                IKS = WlkLaatste
                ' The loop walks UI rows 1 to UIlaatste and uses only rows whose employee and
                ' employer numbers equal the current ones. Val compares them as numbers, so "007"
                ' matches "7".
                Do While IKP1 < UIlaatste And UIlaatste <> 0
                    OudeWlk = ""
                    IKP1 = IKP1 + 1
                    If Val(UI(IKP1, 2)) = Val(EmpNr) Then
                        If Val(WgNr) = Val(UI(IKP1, 1)) Then
                            'Vraag: Bestaat LK
                            Fase = 541
                            LkBestaat = False
                            IKB = 0
                            Fase = 542
                            ' Linear search for the row's component code in Wlk. If it is found,
                            ' IKB points at that line and the line is updated; otherwise a new
                            ' line is added after the last one.
                            Do While IKB < WlkLaatste
                                IKB = IKB + 1
                                If Val(Wlk(1, IKB)) = Val(UI(IKP1, 4)) Then
                                    LkBestaat = True
                                    Exit Do
                                End If
                            Loop
                            Fase = 543
                            If LkBestaat = False Then	'LK bestaat nog niet, dus toevoegen
                                WlkLaatste = WlkLaatste + 1
                                IKB = WlkLaatste
                            End If
                            Fase = 5431
                            ' An imported row without a rate takes LK(8) when that is positive;
                            ' crTr records whether the rate is still zero after that.
                            If Val(UI(IKP1, 6)) = 0 Then
                                If Val(LK(8, ConvertToInt32(UI(IKP1, 4)) - 100)) > 0 Then
                                    UI(IKP1, 6) = LK(8, ConvertToInt32(UI(IKP1, 4)) - 100)
                                End If
                            End If
                            Fase = 5432
                            If Val(UI(IKP1, 6)) = 0 Then crTr = True Else crTr = False
                            Fase = 544
                            Wlk(1, IKB) = UI(IKP1, 4)	'LK#
                            ' A row with count 0 puts its rate directly into the amount field and
                            ' leaves the count empty.
                            If Val(UI(IKP1, 5)) = 0 Then
                                Fase = 545
                                Wlk(2, IKB) = UI(IKP1, 6)
                                Wlk(3, IKB) = ""
                            Else
                                If Val(UI(IKP1, 6)) = 0 Then
                                    Fase = 546
                                    Fase = 558
                                    ' A type-20 component with no existing amount gets AP(5) as
                                    ' its rate.
                                    If Val(LK(3, ConvertToInt32(Wlk(1, IKB)) - 100)) = 20 _
                                        And Val(Wlk(2, IKB)) = 0 Then
                                        Fase = 559
                                        UI(IKP1, 6) = DoubleToString(AP(5))
                                    Else
                                        ' qUur is the component percentage LK(7). A zero value is
                                        ' treated as 1, except for type 5, which stays 0.
                                        qUur = Val(LK(7, ConvertToInt32(Wlk(1, IKB)) - 100))		'LK%
                                        Fase = 550
                                        If qUur = 0 Then
                                            Fase = 551
                                            qUur = 1
                                            If Val(LK(3, ConvertToInt32(Wlk(1, IKB)) - 100)) = 5 Then qUur = 0
                                        End If
                                        Fase = 553
                                        If LkBestaat Then
                                            OudeWlk = Wlk(2, IKB)     'Bijhouden voor latere correcties
                                            ' A qUur between 0 and 0.02 is read as a fraction of
                                            ' the monthly wage maandloonMN. Otherwise it
                                            ' multiplies the existing line's rate, e.g. rate 15
                                            ' and qUur 1.25 give 18.75.
                                            If qUur > 0 And qUur < 0.02 Then
                                                'procent van Maandloon
                                                UI(IKP1, 6) = rzDoubleToDecs(maandloonMN * qUur, 2)
                                            Else
                                                'procent van Uurloon
                                                UI(IKP1, 6) = rzDoubleToDecs(Val(Wlk(2, IKB)) * qUur, 2)
                                            End If
                                        Else
                                            If qUur > 0 And qUur < 0.02 Then
                                                'procent van Maandloon
                                                UI(IKP1, 6) = rzDoubleToDecs(maandloonMN * qUur, 2)
                                            Else
                                                ' For a new line the base is EmpUurL. If the
                                                ' component has "T" at position 23 and WG(22) is
                                                ' non-zero and below EmpUurL, WG(22) is used
                                                ' instead; e.g. WG(22) 20, EmpUurL 25 and qUur 1.5
                                                ' give 30.00.
                                                UI(IKP1, 6) = rzDoubleToDecs(EmpUurL * qUur, 2)
                                                'Herstel max uurloon als er een maximumuurloon is ingevuld.
                                                If Val(WG(22)) <> 0 _
                                                And Mid(LK(4, ConvertToInt32(UI(IKP1, 4)) - 100), 23, 1) = "T" _
                                                And Val(WG(22)) < EmpUurL Then
                                                    UI(IKP1, 6) = rzDoubleToDecs(Val(WG(22)) * qUur, 2)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                Fase = 555
                                ' Components with "D" or "Z" at position 30 are forced to count 1,
                                ' so the amount here equals the rate; the day loop further down
                                ' multiplies it by loonDagen.
                                If Mid(LK(4, ConvertToInt32(Wlk(1, IKB)) - 100), 30, 1) = "D" _
                                Or Mid(LK(4, ConvertToInt32(Wlk(1, IKB)) - 100), 30, 1) = "Z" Then
                                    UI(IKP1, 5) = "1"
                                End If
                                Fase = 5562
                                ' The amount is count times rate. It is recomputed below only when
                                ' crTr is set and the rate is still zero.
                                q = Val(UI(IKP1, 5)) * Val(UI(IKP1, 6))
                                If (crTr = True) And Val(UI(IKP1, 6)) = 0 Then
                                    ' For type 20 the rate becomes the existing amount times qUur,
                                    ' capped at WG(22) itself rather than WG(22) times qUur.
                                    If Val(LK(3, ConvertToInt32(Wlk(1, IKB)) - 100)) = 20 Then
                                        UI(IKP1, 6) = DoubleToDecs(Val(Wlk(2, IKB)) * qUur, 2)
                                        If Val(WG(22)) <> 0 _
                                        And Mid(LK(4, ConvertToInt32(UI(IKP1, 4)) - 100), 23, 1) = "T" _
                                        And Val(WG(22)) < Val(UI(IKP1, 6)) Then
                                            UI(IKP1, 6) = WG(22)
                                        End If
                                    Else
                                        ' Other types take the amount from the employee's base
                                        ' hourly wage. When the WG(22) cap applies, the capped
                                        ' rate is also written into UI so that field 4 shows it.
                                        q = Val(UI(IKP1, 5)) * EmpUurL * qUur 'basisloon uit werknemer
                                        If Val(WG(22)) <> 0 _
                                        And Mid(LK(4, ConvertToInt32(UI(IKP1, 4)) - 100), 23, 1) = "T" _
                                        And Val(WG(22)) < EmpUurL Then
                                            UI(IKP1, 6) = WG(22)
                                            q = Val(UI(IKP1, 5)) * Val(WG(22)) * qUur
                                        End If
                                    End If
                                End If
                                ' After rounding, field 2 holds the amount, field 3 the count and
                                ' field 4 the rate.
                                q = AfrondXDec(q, 2)
                                Wlk(2, IKB) = DoubleToString(q)
                                Wlk(3, IKB) = UI(IKP1, 5)
                                Wlk(4, IKB) = UI(IKP1, 6)
                                ' For a monthly-wage fraction, field 4 shows maandloonMN, and crTr
                                ' is cleared so the rate-restoring block below leaves that value
                                ' alone.
                                If qUur > 0 And qUur < 0.02 Then
                                    'netto loonregel
                                    Wlk(4, IKB) = rzDoubleToDecs(maandloonMN, 2)
                                    crTr = False
                                    Fase = 99
                                End If
                            End If

                            Fase = 560
                            ' A non-zero day count in column 7 replaces loonDagen; a later
                            ' matching row with its own value overrides it again.
                            If Val(UI(IKP1, 7)) <> 0 Then	'Vaste dagen in UI-file
                                Fase = 563
                                loonDagen = Val(UI(IKP1, 7))
                                GLD.AddValue(DoubleToString(loonDagen))
                            End If
                            Fase = 562
                            ' Hours from column 8 go into Guren, and the three tracking values are
                            ' set to the same figure.
                            If Val(UI(IKP1, 8)) <> 0 Then
                                Fase = 563
                                Guren.AddValue(Val(UI(IKP1, 8)))
                                AantalUrenGotFocus = Val(Guren.Text)
                                UrenGotFocus = Val(Guren.Text)
                                OudeUren = Val(Guren.Text)
                            End If

                            Fase = 564
                            ' For a row that came without a rate, field 4 gets back the previous
                            ' rate of an existing line. Otherwise it gets EmpUurL when LK(7) is
                            ' neither 0 nor 1. Either way it is then capped by WG(22) under the
                            ' same "T" rule.
                            If crTr Then
                                If Val(OudeWlk) <> 0 Then
                                    Wlk(4, IKB) = OudeWlk
                                ElseIf EmpUurL <> 0 _
                                    AndAlso (Val(LK(7, ConvertToInt32(Wlk(1, IKB)) - 100)) <> 0 And Val(LK(7, ConvertToInt32(Wlk(1, IKB)) - 100)) <> 1) Then
                                    Wlk(4, IKB) = DoubleToString(EmpUurL)
                                End If
                                If Val(WG(22)) <> 0 _
                                And Mid(LK(4, ConvertToInt32(UI(IKP1, 4)) - 100), 23, 1) = "T" _
                                And Val(WG(22)) < Val(Wlk(4, IKB)) Then
                                    Wlk(4, IKB) = WG(22)
                                End If
                            End If
                        End If
                    End If
                Loop

                'Verwijder LKs zonder aantal
                Fase = 601
                ' Lines of an hourly or counted kind ("J" at position 12, 14, 15 or 16, or type
                ' 21) that have a zero count are removed by moving every later line up one place.
                If WlkLaatste >= 1 Then
                    IKB = 0
                    Do
                        IKB = IKB + 1
                        Oude = LK(4, ConvertToInt32(Wlk(1, IKB)) - 100)
                        If (Mid(LK(4, ConvertToInt32(Wlk(1, IKB)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, IKB)) - 100), 14, 1) = "J" Or _
                                        Mid(LK(4, ConvertToInt32(Wlk(1, IKB)) - 100), 15, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, IKB)) - 100), 16, 1) = "J" Or Val(LK(3, ConvertToInt32(Wlk(1, IKB)) - 100)) = 21) _
                            AndAlso Val(Wlk(3, IKB)) = 0 Then
                            For IKP1 = IKB To WlkLaatste + 1
                                Wlk(0, IKP1) = Wlk(0, IKP1 + 1)
                                Wlk(1, IKP1) = Wlk(1, IKP1 + 1)
                                Wlk(2, IKP1) = Wlk(2, IKP1 + 1)
                                Wlk(3, IKP1) = Wlk(3, IKP1 + 1)
                                Wlk(4, IKP1) = Wlk(4, IKP1 + 1)
                            Next IKP1
                            WlkLaatste = WlkLaatste - 1
                            IKB = IKB - 1 'correctie nodig omdat eerste regel vervallen is.
                        End If
                    Loop Until IKB >= WlkLaatste
                End If
                Fase = 701
                ' The hour snapshot is taken before BepaalUrenAdhvWLK may change the hours. Guren
                ' then shows the fixed hours if they are positive, and the variable hours
                ' otherwise.
                AantalUrenGotFocus = Val(Guren.Text)
                UrenGotFocus = Val(Guren.Text)
                OudeUren = Val(Guren.Text)
                If Dmid = False And Dmud = False Then
                    BepaalUrenAdhvWLK()
                End If
                If UUvast > 0 Then
                    Guren.AddValue(UUvast)
                Else
                    Guren.AddValue(UUvari)
                End If
            End If

            Dim x As Integer
            Fase = 1127
            ' For day-based components ("D" or "Z" at position 30), the count becomes loonDagen,
            ' the former amount becomes the day rate, and the new amount is their product; e.g.
            ' 12.50 for 21 days gives 262.50.
            For x = 1 To WlkLaatste
                Oude = LK(4, 0)
                Oude = Mid(Oude, 30, 1)
                If Mid(LK(4, ConvertToInt32(Wlk(1, x)) - 100), 30, 1) = "D" Then
                    q = loonDagen * Val(Wlk(2, x))
                    q = AfrondXDec(q, 2)
                    Wlk(3, x) = DoubleToString(loonDagen)
                    Wlk(4, x) = Wlk(2, x)
                    Wlk(2, x) = DoubleToString(q)
                Else
                    If Mid(LK(4, ConvertToInt32(Wlk(1, x)) - 100), 30, 1) = "Z" Then
                        q = loonDagen * Val(Wlk(2, x))
                        q = AfrondXDec(q, 2)
                        Wlk(3, x) = DoubleToString(loonDagen)
                        Wlk(4, x) = Wlk(2, x)
                        Wlk(2, x) = DoubleToString(q)
                    End If
                End If
            Next x

            Fase = 1131
            'Set Tijdvak
            If Val(Emp(90)) = 0 Then lblTijdvak.Text = "Maand"
            If Val(Emp(90)) = 1 Then lblTijdvak.Text = "Week"
            If Val(Emp(90)) = 2 Then lblTijdvak.Text = "4-weken"
            If Val(Emp(90)) = 3 Then lblTijdvak.Text = "Kwartaal"
            If Val(Emp(90)) = 4 Then lblTijdvak.Text = "Dag"

            lblNaam.Text = WG(27)
            ' In slip-file booking mode the period replaces the employer name from WG(27).
            If BoekWyzSlipfile Then lblNaam.Text = Periode
            lblSofi.Text = Emp(9)

            lblInDienst.Text = Emp(14)
            lblUitDienst.Text = Emp(19)
            If Val(Emp(18)) = 0 Then lblOntslag.Text = "Nee" Else lblOntslag.Text = "Ja"
            lblContract.Text = Emp(15)
            lblByzPerc.Text = DoubleToString(ByzP)

            Fase = 1214 'LHkorting zetten

            ' The tax-credit flag starts from Emp(60). It is replaced by Emp(62) and then by
            ' Emp(64) when their day-month dates Emp(63) and Emp(65), completed with the current
            ' year, fall before WG(28). The later check wins when both apply.
            JalleToBas.LHkorting = ConvertToInt32(Emp(60))
            If IsDatum(Emp(63)) Then
                ' DateDiff in days is positive when WG(28) is later than the constructed date.
                q = DateDiff("d", Emp(63) & "/" & ditJaar.ToString, WG(28))
                If q > 0 Then
                    JalleToBas.LHkorting = ConvertToInt32(Emp(62))
                End If
            End If
            Fase = 1215
            If IsDatum(Emp(65)) Then
                q = DateDiff("d", Emp(65) & "/" & ditJaar.ToString, WG(28))
                If q > 0 Then
                    JalleToBas.LHkorting = ConvertToInt32(Emp(64))
                End If
            End If

            Fase = 1216
            If JalleToBas.LHkorting = 1 Then lblTG.Text = "Ja" Else lblTG.Text = "Nee"

            Fase = 1219
            JalleToBas.DitIsEenUurloner = False
            ' The employee counts as paid by the hour as soon as any Wlk line's component has "J"
            ' at position 12 or 14.
            For x = 1 To WlkLaatste
                If (Mid(LK(4, ConvertToInt32(Wlk(1, x)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, x)) - 100), 14, 1) = "J") Then
                    'Is EENUURLONER
                    JalleToBas.DitIsEenUurloner = True
                    Exit For
                End If
            Next

            Fase = 1212
            BepaalBasisLoonOfUurloon()

            Fase = 1391
            lblByz.Text = WerknemerBijzonderheid()

            Fase = 1320
            Leeftijd = LeeftijdOpDatum(Emp(10), PerDatum)
            IsEmpDitJaarVerjaard() 'Is de werknemer dit jaar al jarig geweest?

            Fase = 1321
            ' RechtAowPerDatum was reset to False at the start. When it is True here, the pension
            ' label replaces the text from WerknemerBijzonderheid.
            If RechtAowPerDatum Then lblByz.Text = "AOW-er"

            Fase = 1322
            If lblByz.Text <> "" Then lblByz.Visible = True Else lblByz.Visible = False

            Fase = 1323
            GAfwBUL.AddValue(Emp(97))
            GafwNUL.AddValue(Emp(98))
            Oude = BW(22, 1)
            Fase = 1331
            ' Booked mode rebuilds Wlk from the booked record BW. Rows 1 to 30, fields 0 to 4, are
            ' cleared first; component rows are read from BW row 20 on.
            If BoekWyz1 = True Then
                'Clear the Wlk Array
                For IKB = 1 To 30
                    For j = 0 To 4
                        Wlk(j, IKB) = ""
                    Next j
                Next IKB
                IKB = 0
                Ik = 19
                Fase = 1433
                Do
                    Ik = Ik + 1
                    'Check of het een komponent is.
                    If Not (Val(BW(Ik, 1)) >= 100 And Val(BW(Ik, 1)) < 200) Then Exit Do
                    Fase = 1435
                    IKB = IKB + 1
                    If BoekWyz1 Then
                        ' A BW(Ik,5) longer than 10 characters gives the text after its first 10
                        ' characters for field 0. That text is blanked when it has at least 3
                        ' characters and starts with "95".
                        If Len(BW(Ik, 5)) > 10 Then
                            Wlk(0, IKB) = (Strings.Right(BW(Ik, 5), Len(BW(Ik, 5)) - 10))
                            If Wlk(0, IKB).Length >= 3 Then
                                If Wlk(0, IKB).Substring(0, 2) = "95" Then
                                    Wlk(0, IKB) = ""
                                End If
                            End If
                        End If
                    End If
                    Wlk(1, IKB) = BW(Ik, 1)
                    Wlk(2, IKB) = BW(Ik, 3)
                    ' BW column 3 becomes the amount, column 2 the rate, and column 4 the count
                    ' only when it is non-zero, so a zero count leaves field 3 empty.
                    If Val(BW(Ik, 4)) <> 0 Then Wlk(3, IKB) = BW(Ik, 4) 'omdat aantal niet altijd aanwezig is.
                    Wlk(4, IKB) = BW(Ik, 2)
                    Fase = 1437
                    ' Kilometre-type components (types 20 and 21) put their count into Gkms; with
                    ' several such rows, the last one read is what remains.
                    If LK(3, ConvertToInt32(BW(Ik, 1)) - 100) = "20" Or LK(3, ConvertToInt32(BW(Ik, 1)) - 100) = "21" Then
                        Gkms.AddValue(BW(Ik, 4))
                    End If
                    Fase = 1439
                    If (Val(LK(3, ConvertToInt32(BW(Ik, 1)) - 100)) = 5 Or Val(LK(3, ConvertToInt32(BW(Ik, 1)) - 100)) = 6) _
                                    AndAlso Mid(LK(4, ConvertToInt32(BW(Ik, 1)) - 100), 30, 1) = "1" Then
                        UwaaiTot = UwaaiTot + Val(BW(Ik, 4))
                    End If
                Loop Until BW(Ik, 1) = ""
                Fase = 1441
                ' WlkLaatste is the number of component rows read.
                WlkLaatste = IKB
                GLD.AddValue(BW(3, 3))

                ' The booked period date drives BepaalLoondagen. Its result is saved in
                ' loonDagenVoorVerandering before the booked day count BW(3,3) replaces it.
                PerDatum = BW(1, 3)
                BepaalLoondagen()

                loonDagenVoorVerandering = loonDagen
                loonDagen = Val(BW(3, 3))

                Fase = 1501

                GZD.AddValue(BW(3, 4))

                Fase = 1533
                UUvast = Val(BW(18, 3))
                UUvari = Val(BW(10, 5))
                UUover = Val(BW(15, 4))
                ' When both fixed and variable hours are set and fixed is larger, only the fixed
                ' hours are shown, with a warning. Otherwise the field shows fixed plus variable
                ' minus UwaaiTot; e.g. 0 fixed, 40 variable and 4 already counted give 36.
                If UUvast <> 0 And UUvari <> 0 And UUvast > UUvari Then
                    Guren.AddValue(DoubleToString(UUvast))
                    lblByz.Visible = True
                    lblByz.Text = "Let op ingevulde uren"
                Else
                    Guren.AddValue(DoubleToString(UUvast + UUvari - UwaaiTot))
                End If
                AantalUrenGotFocus = Val(Guren.Text)
                UrenGotFocus = Val(Guren.Text)
                OudeUren = Val(Guren.Text)
            End If
            Fase = 1540

            ' The grid is filled only after Wlk, the days and the hours have their final values.
            FlexGridVul()

            Fase = 1837
            ' LoadFile(path) expects an RTF file. A missing or non-RTF file raises an exception,
            ' which is caught here so that no note is shown and the remaining steps still run.
            Bestandje = Pad & WgNr & "\" & WgNr & "te" & EmpNr & ".dat"
            Try
                rtbBood.LoadFile(Bestandje)
            Catch exBood As System.IO.IOException
                rtbBood.Clear()
            Catch exBood As ArgumentException
                rtbBood.Clear()
            End Try
            q = Len(rtbBood.Text)
            ' A note with more than three non-blank characters turns the note button yellow.
            If Len(Trim(rtbBood.Text)) > 3 Then
                cmdBoodschapje.BackColor = Color.Yellow
            End If

            ' The minimum-hourly-wage calculation, the refresh and FormActief run last, after all
            ' fields are filled.
            BerekenMinimumUurloon()

            Me.Refresh()
            FormActief()
            Fase = 1900
        Catch ex As Exception
            ' The module name is recorded before ErPres runs; Fase still holds the step where the
            ' exception happened.
            ErModule = "Salbew - FrmEmolu - FormLoad"
            ErPres()
        End Try
    End Sub

End Class
