' Edits the employer's (or the master) table of 100 wage codes, numbered 100 to 199. The codes are
' kept in the arrays LK1 to LK8, which live outside this form, and entry i belongs to code i +
' 100. Load reads the employer, turns a comma-separated code file into a semicolon-separated one,
' reads the codes, ledger and bases, applies a few repairs and fills the lists; throughCode stays
' True meanwhile so the change handlers don't flag edits. Selecting a code copies its values into
' the controls, and the control handlers write back into the arrays for currentLoonCode and set
' gegevensGewijzigd. Choosing a kind replaces the settings string LK4 with its template and sets
' default ledger accounts. Closing asks to save when gegevensGewijzigd is set, and printing builds
' an objLoonCodesPrint from the arrays.
Imports SelnoDor.GeneralFunctions

Public Class frm_LoonCode
    ''' <summary>
    ''' Digits typed into the code list since it last got focus, used to jump to a code by its
    ''' three-digit number.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' True when the last key pressed in the code list was not a navigation key, so KeyUp may
    ''' search with searchFor.
    ''' </summary>
    Private useSearch As Boolean = False

    Private Sub frm_LoonCode_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            fase = 0 : ErBnaam = ""

            ' With unsaved edits, GegevensOpslaan asks Yes/No/Cancel. Only Cancel or an error
            ' returns False, which keeps the form open.
            If gegevensGewijzigd Then
                If Not GegevensOpslaan() Then
                    e.Cancel = True
                    ' A quit (Einde) cancelled here leaves the program running: Terug shows the chooser again.
                    quitingApplication = False
                    Exit Sub
                End If
            End If

            ' When the form is left by Terug, the hidden employer chooser is shown again. When
            ' Einde started the close, quitingApplication is True and the chooser stays hidden.
            If Not quitingApplication Then
                Application.OpenForms.Item("frm_KiesWerkgever").Visible = True
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-frm_LoonCode_FormClosing" : ErPres()
        End Try
    End Sub

    Private Sub frm_LoonCode_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            fase = 0 : ErBnaam = ""

            ' Enter moves focus to the next control as Tab would, and F1 and F2 both open the help
            ' page for wage codes.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/looncodes")
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-frm_LoonCode_KeyDown" : ErPres()
        End Try
    End Sub

    Private Sub frm_LoonCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            fase = 0 : ErBnaam = ""
            ' Keeps the change handlers from flagging edits while the controls are filled by code;
            ' it is reset at the end of Load.
            throughCode = True

            SetToolTips()

            lbl_FormTitle.Text = "De looncodes zijn het hart van LogiSal. Een looncode kunt u op vele manieren instellen en daarmee bepalen of deze bijvoorbeeld" & Environment.NewLine &
                                    "behoort tot het loon voor de loonheffing en/of het svwloon. " & Environment.NewLine &
                                    "Om het instellen te vergemakkelijken hebben wij een aantal 'soorten' ontwikkeld. Deze vindt u in de middelste kolom." & Environment.NewLine &
                                    "Als u een nieuwe looncode maakt kies dan eerst een soort en klik dan (indien gewenst) rechts op GEAVANCEERD." & Environment.NewLine &
                                    "Op de salarisspecificatie wordt voor looncode 180 een blanco regel geprint."

            ' masterMuteer selects the master set instead of the current employer's, and the same
            ' flag is passed to each reader below.
            If masterMuteer Then
                Me.Text = "Muteren Looncodes."
                LeesWerkgever(True)
            Else
                Me.Text = "Muteren Looncodes van " & wgNaam & "."
                LeesWerkgever(False)
            End If

            ' Scans ten blocks of 30 employer fields (i = 52, 82, ..., 322). IsEi becomes True
            ' when any block's field contains EIVP and the field just before it is J.
            IsEi = False
            For i = 52 To 322 Step 30
                If InStr(WG(i), "EIVP") > 0 And WG(i - 1) = "J" Then IsEi = True
            Next

            ' Must run before LeesLoonCodes so that the code file is already semicolon-separated
            ' when it is read.
            ConversieLoonCodeBestand()

            fase = 10
            If masterMuteer Then
                LeesLoonCodes(True)
            Else
                LeesLoonCodes(False)
            End If

            ' Repairs are applied after reading and before the lists are filled, so the lists show
            ' the repaired values.
            Correcties()

            fase = 14
            If masterMuteer Then
                LeesGrootBoek(True)
            Else
                LeesGrootBoek(False)
            End If

            fase = 799
            LeesGrondslagen()

            ' FillListBoxen selects the first code and sets currentLoonCode, which
            ' CheckIfLoonCodeAdvanced needs on the next line.
            FillListBoxen()
            loonCodeAdvanced = CheckIfLoonCodeAdvanced()
            throughCode = False

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-frm_LoonCode_Load" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try

            fase = 0 : ErBnaam = ""

            ' Closing runs FormClosing, which asks to save and shows the employer chooser again.
            Me.Close()

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-cmd_Terug_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try

            fase = 0 : ErBnaam = ""

            ' Set before QuitApplication so that FormClosing does not show the employer chooser
            ' again.
            quitingApplication = True
            QuitApplication()

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-cmd_Einde_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fixes known bad values in the loaded arrays. The fixes are made in memory only and reach the
    ''' file through a later save.
    ''' </summary>
    Private Sub Correcties()
        Try

            fase = 0 : ErBnaam = ""

            ' Oude keeps the 30th character of code 102's settings before it may be overwritten.
            ' Mid with start 30 is 1-based, so this is the character Substring(29, 1) would give.
            Oude = Mid(LK4(2), 30, 1)
            ' Code 102 with kind 2 and code 112 with kind 4 both get a 1 at that position.
            If Val(LK3(2)) = 2 Then Mid(LK4(2), 30, 1) = "1"
            If Val(LK3(12)) = 4 Then Mid(LK4(12), 30, 1) = "1"
            ' The list shows Val(LK1) + 100, so entry 94 must hold 94. A stored 93 (shown as 193)
            ' is reset to " 94", which the list then shows as 194.
            If Val(LK1(94)) = 93 Then
                LK1(94) = " 94"
                MessageBox.Show("Looncode 94 is automatisch gerepareerd (stond 93).", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-Correcties"
            ErPres()
        End Try
    End Sub

    Private Sub FillListBoxen()
        Try

            fase = 0 : ErBnaam = ""

            ' Vul lijst met looncodes
            For i = 0 To 99
                ' Each item is the code and then the name, so its first three characters give the
                ' code. For example, entry 5 with LK1 " 5" and name Salaris gives "105 Salaris".
                Me.lst_LoonCodes.Items.Add(CStr(Val(LK1(i)) + 100) & " " & LK2(i))
            Next

            ' Selecting index 0 in code does not raise Click, so the controls below are filled
            ' directly instead of through lst_LoonCodes_Click.
            Me.lst_LoonCodes.SelectedIndex = 0 ' Eerste looncode
            currentLoonCode = ConvertToInt32(lst_LoonCodes.SelectedItem.ToString.Substring(0, 3))

            ' Vul lijsten met grootboek
            Me.lst_Debet.Items.Add(" 0 = Niets gekozen")
            ' Both ledger lists start with entry 0 for no account, followed by accounts 1 to 99. A
            ' list index therefore equals an account number, and LK5/LK6 can be used as
            ' SelectedIndex directly.
            Me.lst_Credit.Items.Add(" 0 = Niets gekozen")
            For i = 1 To 99
                Me.lst_Debet.Items.Add(CStr(i) & " = " & grootBoek(i))
                Me.lst_Credit.Items.Add(CStr(i) & " = " & grootBoek(i))
            Next

            ' These assignments raise the SelectedIndexChanged handlers, which write the index
            ' back into LK5/LK6; throughCode keeps them from flagging a change.
            Me.lst_Debet.SelectedIndex = ConvertToInt32(LK5(currentLoonCode - 100))
            Me.lst_Credit.SelectedIndex = ConvertToInt32(LK6(currentLoonCode - 100))

            ' Vul lijst met soorten
            Me.lst_Soort.Items.Add("00 Geen standaard soort")
            ' Kinds 00 to 21 are added in order, so a list index equals the two-digit kind code
            ' kept in LK3 and passed to Srt.
            Me.lst_Soort.Items.Add("01 Bruto loon per periode") '1 = BLP
            Me.lst_Soort.Items.Add("02 Bruto loon per uur") '2 = BLU
            Me.lst_Soort.Items.Add("03 Netto loon per periode") '3 = NLP
            Me.lst_Soort.Items.Add("04 Netto loon per uur") '4 = NLU
            Me.lst_Soort.Items.Add("05 Overuren bruto") '5 = O/B
            Me.lst_Soort.Items.Add("06 Overuren netto") '6 = O/N
            Me.lst_Soort.Items.Add("07 Vroegere arbeid") '7 = V/A
            Me.lst_Soort.Items.Add("08 Bijzondere beloning") '8 = B/B
            Me.lst_Soort.Items.Add("09 Vakantiegeld") '9 = VGU
            Me.lst_Soort.Items.Add("10 Bovenmatige Zvw verg") '10 = Z/V
            Me.lst_Soort.Items.Add("11 Levenslooppremie") '11 = LLP
            Me.lst_Soort.Items.Add("12 Onkostenvergoeding") '12 = O/V
            Me.lst_Soort.Items.Add("13 Reiskosten huis-werk") '13 = RKH
            Me.lst_Soort.Items.Add("14 Loon in natura") '14 = LIN
            Me.lst_Soort.Items.Add("15 Handmatige Pensioen/Vut/Rest") '15 = H/V
            Me.lst_Soort.Items.Add("16 WGdeel handm. Pens/Vut/Rest") '16 = W/V
            Me.lst_Soort.Items.Add("17 Netto (kosten)vergoeding") '17 = NKV
            Me.lst_Soort.Items.Add("18 Netto inhouding") '18 = NIH
            Me.lst_Soort.Items.Add("19 Levensloop uitkering") '19 = LLU
            Me.lst_Soort.Items.Add("20 Kilometervergoeding") '20 = KMV
            Me.lst_Soort.Items.Add("21 Aantallen") '21 = AAN
            ' LK3 must hold 00 to 21 here to give a valid index.
            Me.lst_Soort.SelectedIndex = ConvertToInt32(LK3(currentLoonCode - 100)) ' Overneem de waarde uit het bestand

            currentLoonCode = ConvertToInt32(lst_LoonCodes.SelectedItem.ToString.Substring(0, 3))
            txt_Naam.Text = LK2(currentLoonCode - 100)

            ' LK8 holds the code's default amount as text, empty when there is none.
            lgs_LoonCodeBedrag.AddValue(LK8(currentLoonCode - 100).Trim)

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-FillListBoxen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the current code after confirmation. LK1 and LK8 are not reset, and the list row
    ''' keeps only the code number.
    ''' </summary>
    Private Sub cmd_Verwijderen_Click(sender As Object, e As EventArgs) Handles cmd_Verwijderen.Click
        Try

            fase = 0 : ErBnaam = ""

            If MessageBox.Show("Looncodes zijn het hart van het systeem. O.a. de journaalposten worden opgebouwd aan de hand van de looncodes." & Environment.NewLine &
                               "Als u deze looncode verwijdert EN er zijn reeds slips geboekt met deze looncode dan zullen de journaalposten niet meer correct zijn." & Environment.NewLine &
                               "Het verwijderen van looncodes geschiedt voor uw risico." & Environment.NewLine &
                               "Wij adviseren u slechts bij het begin van een nieuw boekjaar looncodes te verwijderen." & Environment.NewLine &
                               "Weet u zeker dat u deze looncode wilt verwijderen?",
                               "LogiSal",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Information) = DialogResult.Yes Then

                ' Verwijder looncode
                LK2(currentLoonCode - 100) = ""
                ' Kind 00 with its template Srt(0), accounts 0 and factor 0 turns the code into an
                ' empty slot.
                LK3(currentLoonCode - 100) = "00"
                LK4(currentLoonCode - 100) = Srt(0)
                LK5(currentLoonCode - 100) = "0"
                LK6(currentLoonCode - 100) = "0"
                LK7(currentLoonCode - 100) = "0"
                lbl_Naam.Text = "Naam"
                txt_Naam.Text = ""
                ' Replaces the row text with just the number, for example 105.
                lst_LoonCodes.Items(lst_LoonCodes.SelectedIndex) = currentLoonCode
                ' These selections also run the list handlers, which store 0 in LK5/LK6 again.
                lst_Credit.SelectedIndex = 0
                lst_Debet.SelectedIndex = 0
                lst_Soort.SelectedIndex = 0
                gegevensGewijzigd = True

            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-cmd_Verwijderen_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A code counts as advanced when its settings string LK4 differs from the template Srt gives
    ''' for its kind. For example, kind 01 with LK4 equal to Srt(1) gives False. An error also gives
    ''' False.
    ''' </summary>
    Private Function CheckIfLoonCodeAdvanced() As Boolean

        Try

            fase = 0 : ErBnaam = ""

            If LK4(currentLoonCode - 100) = Srt(ConvertToInt32(LK3(currentLoonCode - 100))) Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-CheckIfLoonCodeAdvanced"
            ErPres()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Applies a newly chosen kind to the current code: LK3 gets the kind, LK4 its template,
    ''' LK5/LK6 default ledger accounts, and LK7 an overtime factor or zero. lst_Soort_KeyUp also
    ''' calls this for arrow keys.
    ''' </summary>
    Private Sub lst_Soort_Click(sender As Object, e As EventArgs) Handles lst_Soort.Click
        Dim nieuwe As Integer
        Dim Reply As SelnoDor.InputBox = New SelnoDor.InputBox
        Dim strCode As String = ""
        Dim pensioenCode As Integer

        Try

            fase = 0 : ErBnaam = ""

            ' Code 100 needs an extra confirmation. No puts the list back on the stored kind.
            If currentLoonCode = 100 Then
                If MessageBox.Show("Weet u zeker dat u de soortinstelling van deze looncode" & Environment.NewLine &
                                   CStr(currentLoonCode) & " " & LK2(currentLoonCode - 100).Trim & " wilt veranderen?",
                                   "LogiSal",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Information) = DialogResult.No Then
                    lst_Soort.SelectedIndex = ConvertToInt32(LK3(currentLoonCode - 100))
                    Exit Sub
                End If
            End If

            ' Clicking the kind already stored only has an effect for an advanced code, where Yes
            ' resets it to the standard template.
            If Me.lst_Soort.SelectedIndex = ConvertToInt32(LK3(currentLoonCode - 100)) Then
                If loonCodeAdvanced Then
                    If MessageBox.Show("Wilt u terug naar de standaard instelling?",
                                       applicationTitle,
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Information) = DialogResult.Yes Then
                        gegevensGewijzigd = True
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
                gegevensGewijzigd = True
            End If

            If Not gegevensGewijzigd Then
                ' Niets gewijzigd
                Exit Sub
            End If

            ' Overneem tekst en vul grondslagen
            If (LK4(currentLoonCode - 100).Substring(14, 1) = "J" Or LK4(currentLoonCode - 100).Substring(15, 1) = "J") AndAlso (Val(LK7(currentLoonCode - 100)) = 0 Or Val(LK7(currentLoonCode - 100)) > 899) Then
                LK7(currentLoonCode - 100) = "1.0000"
                lgs_OverUren.AddValue(1)
            End If
            ' Takes the two-digit code from the item text; for example, "05 Overuren bruto" gives
            ' "05".
            LK3(currentLoonCode - 100) = Me.lst_Soort.SelectedItem.ToString.Substring(0, 2) ' Pak eerste 2 tekens
            nieuwe = ConvertToInt32(LK3(currentLoonCode - 100))
            ' The template replaces any advanced settings the code had.
            LK4(currentLoonCode - 100) = Srt(nieuwe)

            ' Specifiek voor instellingen met extra keuzes
            If nieuwe = 15 Then ' Handmatige inhouding
                Do
                    If Reply.ShowDialog("Fijninstelling handmatige premie", "1 = Pensioen" & Environment.NewLine & "2 = Vroegpensioen of Vut" & Environment.NewLine & "3 = Overigen" & Environment.NewLine & "Geef uw keuze", "", strCode, False, 0, 0) = DialogResult.Cancel Then
                        Exit Sub
                    End If
                    Integer.TryParse(strCode, pensioenCode)
                Loop Until pensioenCode >= 1 And pensioenCode <= 3

                ' The three templates differ only in their third and fourth characters, which are
                ' among the first ten that VulLoonCodeRij prints as the bases. Choice 1 gives 11,
                ' choice 2 gives 01 and choice 3 gives 00.
                If pensioenCode = 1 Then
                    LK4(currentLoonCode - 100) = "0011111001NNNNNNNNNNNNNNJRRNNR0"
                ElseIf pensioenCode = 2 Then
                    LK4(currentLoonCode - 100) = "0001111001NNNNNNNNNNNNNNJRRNNR0"
                ElseIf pensioenCode = 3 Then
                    LK4(currentLoonCode - 100) = "0000111001NNNNNNNNNNNNNNJRRNNR0"
                End If

            End If

            ' Vul grootboek
            If nieuwe = 0 Then ' Niet ingevuld
                LK5(currentLoonCode - 100) = "0"
                LK6(currentLoonCode - 100) = "0"
            ElseIf nieuwe = 1 Then ' Bruto per periode
                LK5(currentLoonCode - 100) = "1"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 2 Then ' Bruto per uur
                LK5(currentLoonCode - 100) = "1"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 3 Then ' Netto per periode
                LK5(currentLoonCode - 100) = "1"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 4 Then ' Netto per uur
                LK5(currentLoonCode - 100) = "1"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 5 Then ' Overuren bruto
                LK5(currentLoonCode - 100) = "6"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 6 Then ' Overuren netto
                LK5(currentLoonCode - 100) = "6"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 7 Then ' Vroegere arbeid
                LK5(currentLoonCode - 100) = "2"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 8 Then ' Bijzondere beloning
                LK5(currentLoonCode - 100) = "7"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 9 Then ' Vakantiegeld
                LK5(currentLoonCode - 100) = "30"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 10 Then ' Bovenmatige Zvw vergoeding
                LK5(currentLoonCode - 100) = "33"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 11 Then ' Levenslooppremie
                LK5(currentLoonCode - 100) = "85"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 12 Then ' Onkostenvergoeding - OKV
                LK5(currentLoonCode - 100) = "40"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 13 Then ' Reiskosten huis-werk - RKH
                LK5(currentLoonCode - 100) = "41"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 14 Then ' Loon in natura
                LK5(currentLoonCode - 100) = "0"
                LK6(currentLoonCode - 100) = "0"
            ElseIf nieuwe = 15 Then ' Handmatige ... pens/vut/rest
                ' The debit account follows the premium choice: 1 gives 70, 2 gives 71 and 3 gives
                ' 73.
                If pensioenCode = 1 Then
                    LK5(currentLoonCode - 100) = "70"
                ElseIf pensioenCode = 2 Then
                    LK5(currentLoonCode - 100) = "71"
                ElseIf pensioenCode = 3 Then
                    LK5(currentLoonCode - 100) = "73"
                End If
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 16 Then ' WGdeel pens/vut/rest
                LK5(currentLoonCode - 100) = "20"
                LK6(currentLoonCode - 100) = "70"
            ElseIf nieuwe = 17 Then ' Netto vergoeding
                LK5(currentLoonCode - 100) = "51"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 18 Then ' Netto inhouding
                LK5(currentLoonCode - 100) = "51"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 19 Then ' Levensloop uitkering
                LK5(currentLoonCode - 100) = "82"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 20 Then ' Kilometervergoeding
                LK5(currentLoonCode - 100) = "40"
                LK6(currentLoonCode - 100) = "50"
            ElseIf nieuwe = 21 Then ' Aantallen
                LK5(currentLoonCode - 100) = "40"
                LK6(currentLoonCode - 100) = "50"
            End If

            ' Vul de journaalposten
            Me.lst_Debet.SelectedIndex = ConvertToInt32(LK5(currentLoonCode - 100))
            Me.lst_Credit.SelectedIndex = ConvertToInt32(LK6(currentLoonCode - 100))

            ' Premium kinds open frm_Koppeling modally, placed 100 to the right of and 75 below
            ' this form's corner.
            If nieuwe = 15 Or nieuwe = 16 Then ' Pensioen, WGdeel - koppelen
                Dim frm As New frm_Koppeling With {
                    .StartPosition = FormStartPosition.Manual
                }
                frm.Location = New System.Drawing.Point(Me.Location.X + 100, Me.Location.Y + 75)
                frm.ShowDialog()
            End If

            ' Vul overurenfactor en defaultbedrag
            If LK4(currentLoonCode - 100).Substring(14, 1) = "J" Or LK4(currentLoonCode - 100).Substring(15, 1) = "J" Then
                lgs_OverUren.Enabled = True
                MessageBox.Show("Vergeet niet onderin de overurenfactor in te voeren.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_OverUren.AddValue(1)
                LK7(currentLoonCode - 100) = lgs_OverUren.GetalAsFormatted
            ElseIf nieuwe <> 15 And nieuwe <> 16 Then
                LK7(currentLoonCode - 100) = "0.0000"
                lgs_OverUren.AddValue(0)
            End If

            ' Recomputed for the new LK4, so a later click on the same kind knows whether to offer
            ' a reset.
            loonCodeAdvanced = CheckIfLoonCodeAdvanced()
            If lst_Soort.SelectedIndex = 1 Then ' Bruto per periode
                MessageBox.Show("U kunt via Geavanceerd instellen of dit toeslagloon is of niet", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Soort_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the advanced settings dialog with the trimmed name. The code 100 message only informs
    ''' and does not stop the dialog from opening.
    ''' </summary>
    Private Sub cmd_Geavanceerd_Click(sender As Object, e As EventArgs) Handles cmd_Geavanceerd.Click
        Try

            fase = 0 : ErBnaam = ""

            If currentLoonCode = 100 Then
                MessageBox.Show("U zit in looncode 100.", "LogiSal DN", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Dim sform As New frm_Geavanceerd With {
                .loonCodeOmschrijving = txt_Naam.Text.Trim,
                .StartPosition = FormStartPosition.Manual
            }
            sform.Location = New System.Drawing.Point(Me.Location.X + 100, Me.Location.Y + 75)
            sform.ShowDialog()

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-cmd_Geavanceerd_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Soort_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_Soort.KeyUp
        Try

            fase = 0 : ErBnaam = ""

            ' Up and Down change the selection from the keyboard, so they run the same checks and
            ' assignments as a mouse click.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
                lst_Soort_Click(Me, e)
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Soort_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Soort_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Soort.SelectedIndexChanged
        Try

            fase = 0 : ErBnaam = ""

            ' Only selections made by the user count as a change, because selections made in code
            ' happen while throughCode is True.
            If Not throughCode Then gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Soort_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Debet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Debet.SelectedIndexChanged
        Try

            fase = 0 : ErBnaam = ""

            ' The selected index is the account number, and it is stored as text.
            LK5(currentLoonCode - 100) = lst_Debet.SelectedIndex.ToString

            If Not throughCode Then gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Debet_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Credit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Credit.SelectedIndexChanged
        Try

            fase = 0 : ErBnaam = ""

            ' The selected index is the account number, and it is stored as text.
            LK6(currentLoonCode - 100) = lst_Credit.SelectedIndex.ToString

            If Not throughCode Then gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Credit_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Function GegevensOpslaan() As Boolean
        Try

            fase = 0 : ErBnaam = ""

            Dim Reply As DialogResult

            Reply = MessageBox.Show("Gegevens zijn gewijzigd. Opslaan?",
                                    "LogiSal",
                                    MessageBoxButtons.YesNoCancel,
                                    MessageBoxIcon.Information)
            If Reply = DialogResult.Cancel Then
                Return False
            End If

            ' No clears the flag without writing the arrays, so the form can close while the
            ' in-memory edits stay in the arrays.
            If Reply = DialogResult.No Then
                gegevensGewijzigd = False
                Return True
            End If

            'Controleer optie
            If instellingen.opties.Length < 4 Then
                instellingen.opties = "1111"
            End If

            ' The flag is cleared only after SchrijfLoonCodes has returned.
            SchrijfLoonCodes()
            gegevensGewijzigd = False
            Return True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Credit_SelectedIndexChanged"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the print date and time, the employer name, the ten bases and one objLoonCode per
    ''' filled entry into the print object.
    ''' </summary>
    Private Sub Gegevens2LoonCodePrint(ByRef loonCodesPrint As objLoonCodesPrint)
        Try

            fase = 0 : ErBnaam = ""

            loonCodesPrint.printDatum = Now.ToShortDateString & " " & Now.ToShortTimeString
            loonCodesPrint.werkGever = wgNaam
            loonCodesPrint.grondSlag1 = Grondslagen(1)
            loonCodesPrint.grondSlag2 = Grondslagen(2)
            loonCodesPrint.grondSlag3 = Grondslagen(3)
            loonCodesPrint.grondSlag4 = Grondslagen(4)
            loonCodesPrint.grondSlag5 = Grondslagen(5)
            loonCodesPrint.grondSlag6 = Grondslagen(6)
            loonCodesPrint.grondSlag7 = Grondslagen(7)
            loonCodesPrint.grondSlag8 = Grondslagen(8)
            loonCodesPrint.grondSlag9 = Grondslagen(9)
            loonCodesPrint.grondSlag10 = Grondslagen(10)

            For i = 0 To 99
                ' Entries whose name is Nothing, is blank, or is blank in its first three
                ' characters are left out of the print.
                If Not LK2(i) Is Nothing AndAlso LK2(i).Trim.Length > 0 AndAlso LK2(i).Substring(0, 3).Trim.Length <> 0 Then
                    Dim loonCode = New objLoonCode()
                    VulLoonCodeRij(loonCode, i)
                    loonCodesPrint.listLoonCodes.Add(loonCode)
                End If
            Next

        Catch ex As Exception
            ErModule = "LoonCodes - frm_LoonCode - Gegevens2LoonCodePrint"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Printen_Click(sender As Object, e As EventArgs) Handles cmd_Printen.Click
        Dim loonCodesPrint As New objLoonCodesPrint
        Try

            fase = 0 : ErBnaam = ""

            cmd_Printen.Text = "Moment a.u.b."
            cmd_Einde.Enabled = False
            cmd_Terug.Enabled = False
            cmd_Printen.Enabled = False
            cmd_Geavanceerd.Enabled = False
            cmd_Verwijderen.Enabled = False
            Cursor = Cursors.WaitCursor
            ' Refresh paints the waiting text and the disabled buttons before the work starts.
            Refresh()

            Cursor = Cursors.WaitCursor
            Gegevens2LoonCodePrint(loonCodesPrint)
            Dim loonCodesPrintForm = New frm_PrintLoonCode With {
                .SetLoonCodesPrint = loonCodesPrint
            }
            ' The print form is shown without waiting and this form is hidden. The buttons are
            ' then re-enabled for when this form is shown again.
            loonCodesPrintForm.Show()
            Visible = False

            cmd_Printen.Text = "Printen"
            cmd_Einde.Enabled = True
            cmd_Terug.Enabled = True
            cmd_Printen.Enabled = True
            cmd_Geavanceerd.Enabled = True
            cmd_Verwijderen.Enabled = True
            Cursor = Cursors.Default

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-cmd_Printen_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_OverUren_Leave(sender As Object, e As EventArgs) Handles lgs_OverUren.Leave
        Try
            ' An empty factor field leaves LK7 unchanged.
            If Not lgs_OverUren.IsEmpty Then LK7(currentLoonCode - 100) = lgs_OverUren.GetalAsFormatted

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lgs_OverUren_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_OverUren_TextChanged(sender As Object, e As EventArgs) Handles lgs_OverUren.TextChanged
        Try

            fase = 0 : ErBnaam = ""

            If Not throughCode Then gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lgs_OverUren_TextChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected code's values from the arrays into the controls. throughCode is held
    ''' True so the control handlers do not flag the copy as an edit.
    ''' </summary>
    Private Sub lst_LoonCodes_Click(sender As Object, e As EventArgs) Handles lst_LoonCodes.Click
        Try

            fase = 0 : ErBnaam = ""
            throughCode = True

            ' With no selection there is nothing to delete.
            If Me.lst_LoonCodes.SelectedItems.Count = 0 Then
                cmd_Verwijderen.Enabled = False
                Exit Sub
            Else
                cmd_Verwijderen.Enabled = True
            End If

            currentLoonCode = ConvertToInt32(lst_LoonCodes.SelectedItem.ToString.Substring(0, 3))

            ' The text after the three-digit code and its space is the name; when it is blank, the
            ' label asks for one.
            If lst_LoonCodes.SelectedItem.ToString.Substring(4).Trim.Length = 0 Then
                lbl_Naam.Text = "Vul eerst hier de naam in"
            Else
                lbl_Naam.Text = "Naam"
            End If

            txt_Naam.Text = LK2(currentLoonCode - 100)
            lgs_LoonCodeBedrag.AddValue(LK8(currentLoonCode - 100).Trim)
            Me.lst_Debet.SelectedIndex = ConvertToInt32(LK5(currentLoonCode - 100))
            Me.lst_Credit.SelectedIndex = ConvertToInt32(LK6(currentLoonCode - 100))

            ' Overtime settings (J at position 14 or 15) show their factor from LK7; other codes
            ' get an empty, disabled field.
            If LK4(currentLoonCode - 100).Substring(14, 1) = "J" Or LK4(currentLoonCode - 100).Substring(15, 1) = "J" Then
                lgs_OverUren.AddValue(LK7(currentLoonCode - 100))
                lgs_OverUren.Enabled = True
            Else
                lgs_OverUren.Reset()
                lgs_OverUren.Enabled = False
            End If

            loonCodeAdvanced = CheckIfLoonCodeAdvanced()
            ' Setting the index in code does not raise Click, so no kind is applied here.
            Me.lst_Soort.SelectedIndex = ConvertToInt32(LK3(currentLoonCode - 100))
            throughCode = False

        Catch ex As Exception
            ErModule = "LoonCodes - frm_PrintLoonCode - lst_LoonCodes_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonCodes_GotFocus(sender As Object, e As EventArgs) Handles lst_LoonCodes.GotFocus
        Try

            fase = 0 : ErBnaam = ""

            ' Each new focus starts a new number search.
            searchFor = ""

        Catch ex As Exception
            ErModule = "LoonCodes - frm_LoonCode - lst_LoonCodes_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonCodes_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_LoonCodes.KeyDown
        Try

            fase = 0 : ErBnaam = ""
            ' Navigation keys move the selection themselves, so KeyUp must not also search.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            ErModule = "LoonCodes - frm_LoonCode - lst_WerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonCodes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_LoonCodes.KeyPress
        Try

            ' Digits are collected and marked as handled, so the list's own first-character search
            ' does not also move the selection.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor += e.KeyChar
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "LoonCodes - frm_LoonCode - lst_WerkGevers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonCodes_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_LoonCodes.KeyUp
        Try

            fase = 0 : ErBnaam = ""

            ' After three or more digits, the buffer and length 3 are passed to SelectItem; for
            ' example, typing 1, 0, 5 searches for "105". The click logic then runs so the
            ' controls follow any new selection.
            If searchFor.Length >= 3 And useSearch = True Then
                SelectItem(Me.lst_LoonCodes, searchFor, 3)
            End If
            lst_LoonCodes_Click(Me, e)

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Soort_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Naam_Enter(sender As Object, e As EventArgs) Handles txt_Naam.Enter
        Try

            fase = 0 : ErBnaam = ""

            ' SelectAll is deferred with BeginInvoke so that it runs after the focus change has
            ' finished, and a mouse click that enters the box does not undo the selection.
            BeginInvoke(New Action(Sub() txt_Naam.SelectAll()))

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-txt_Naam_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills one print row for array entry teller, which belongs to code teller + 100.
    ''' </summary>
    Private Sub VulLoonCodeRij(ByRef loonCode As objLoonCode, ByVal teller As Integer)
        Try

            fase = 0 : ErBnaam = ""

            fase = teller
            loonCode.code = (100 + teller).ToString
            loonCode.omschrijving = LK2(teller)

            ' Ledger names are cut to 15 characters, and a Nothing name leaves debet or credit
            ' unset.
            If Not grootBoek(ConvertToInt32(LK5(teller))) Is Nothing Then
                If grootBoek(ConvertToInt32(LK5(teller))).Length > 15 Then
                    loonCode.debet = grootBoek(ConvertToInt32(LK5(teller))).Substring(0, 15)
                Else
                    loonCode.debet = grootBoek(ConvertToInt32(LK5(teller)))
                End If
            End If

            If Not grootBoek(ConvertToInt32(LK6(teller))) Is Nothing Then
                If grootBoek(ConvertToInt32(LK6(teller))).Length > 15 Then
                    loonCode.credit = grootBoek(ConvertToInt32(LK6(teller))).Substring(0, 15)
                Else
                    loonCode.credit = grootBoek(ConvertToInt32(LK6(teller)))
                End If
            End If

            ' Values of 900 and up point into the employer fields: 900 + n reads WG(n * 30 + 20),
            ' so 902 reads WG(80). Other non-zero values are printed as the factor, and zero
            ' leaves FK empty.
            If Val(LK7(teller)) >= 900 Then
                loonCode.FK = WG((ConvertToInt32(LK7(teller)) - 900) * 30 + 20)
            ElseIf Val(LK7(teller)) < 900 And Val(LK7(teller)) <> 0 Then
                loonCode.FK = LK7(teller)
            End If

            Dim Soort As String = ""
            ' The checks run from high to low positions, and each match overwrites Soort, so the
            ' lowest matching position wins. For example, J at both 10 and 14 gives Bruto loon per
            ' periode. The last two checks override all the others.
            If LK4(teller).Substring(30, 1) = "1" Then Soort = "Bijz. beloning"
            If LK4(teller).Substring(23, 1) = "J" Then Soort = "WGdeel v.e. premie"
            If LK4(teller).Substring(24, 1) = "J" Then Soort = "Handmatige premie"
            If LK4(teller).Substring(21, 1) = "J" Then Soort = "Premiespaarloon (vervallen)"
            If LK4(teller).Substring(20, 1) = "J" Then Soort = "Spaarloon (vervallen)"
            If LK4(teller).Substring(19, 1) = "J" Then Soort = "HuisWerk reisk.verg."
            If LK4(teller).Substring(18, 1) = "J" Then Soort = "Alg.Onk.verg."
            If LK4(teller).Substring(16, 1) = "J" Then Soort = "Vakantiegeld"
            If LK4(teller).Substring(15, 1) = "J" Then Soort = "Netto overuren"
            If LK4(teller).Substring(14, 1) = "J" Then Soort = "Bruto overuren"
            If LK4(teller).Substring(13, 1) = "J" Then Soort = "Netto loon per uur"
            If LK4(teller).Substring(12, 1) = "J" Then Soort = "Netto loon per periode"
            If LK4(teller).Substring(11, 1) = "J" Then Soort = "Bruto loon per uur"
            If LK4(teller).Substring(10, 1) = "J" Then Soort = "Bruto loon per periode"
            If LK4(teller).Substring(0, 25) = "0000000001NNNNNNNNNNNNNNN" Then Soort = "Voorschot/netto uitkering"
            If LK4(teller).Substring(25, 1) = "2" Then Soort = "Neto 2e bankrek."
            loonCode.typering = Soort

            ' The first ten characters are printed as the bases flags. Positions 27, 17, 30 and 22
            ' set the w, k, b and ort marks.
            loonCode.grondSlag = LK4(teller).Substring(0, 10)
            If LK4(teller).Substring(27, 1) = "R" Then loonCode.w = "x"
            If LK4(teller).Substring(17, 1) = "J" Then loonCode.k = "x"
            If LK4(teller).Substring(30, 1) = "1" Then loonCode.b = "x"
            If LK4(teller).Substring(22, 1) = "T" Then loonCode.ort = "x"

        Catch ex As Exception
            ErModule = "LoonCodes-frm_PrintLoonCode-VulLoonCodeRij"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores an edited name in LK2, padded to 30 characters, and rebuilds the list so the row
    ''' shows it. The row index equals the array index because rows are added in order 0 to 99.
    ''' </summary>
    Private Sub txt_Naam_LostFocus(sender As Object, e As EventArgs) Handles txt_Naam.LostFocus
        Try

            If txt_Naam.Text.Trim <> lst_LoonCodes.Text.Trim Then
                Dim tel = lst_LoonCodes.SelectedIndex
                LK2(tel) = txt_Naam.Text.PadRight(30)
                lst_LoonCodes.Items.Clear()

                ' Vul lijst met looncodes
                For i = 0 To 99
                    Me.lst_LoonCodes.Items.Add(CStr(Val(LK1(i)) + 100) & " " & LK2(i))
                Next

                gegevensGewijzigd = True
                ' Reselecting the same row keeps the list on the entry that currentLoonCode points
                ' to.
                lst_LoonCodes.SelectedIndex = tel
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_PrintLoonCode-txt_Naam_TextChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Attaches hint texts to the four lists.
    ''' </summary>
    Private Sub SetToolTips()

        Dim tt As New ToolTip
        Try

            fase = 0 : ErBnaam = ""

            tt.SetToolTip(lst_LoonCodes, "Voor een nieuwe zoekt u een leeg plekje")
            tt.SetToolTip(lst_Debet, "Vergelijk eventueel met andere looncodes")
            tt.SetToolTip(lst_Credit, "Vergelijk eventueel met andere looncodes")
            tt.SetToolTip(lst_Soort, "Gebruik bij voorkeur een van de standaard keuzes")

        Catch ex As Exception
            ErModule = "LoonCodes - frm_PrintLoonCode - SetToolTips"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' If the employer's code file has a comma as the third character of its first line once quotes
    ''' are removed (as in 12,...), every comma in that file and in maslk.fix under Pad is replaced
    ''' by a semicolon. Each file is rewritten whole, in place.
    ''' </summary>
    Private Sub ConversieLoonCodeBestand()
        Dim monthlyFix As Boolean = False

        Try

            fase = 0 : ErBnaam = ""

            ErBnaam = Pad & WgNr & "\" & WgNr & "lk.dat"
            If System.IO.File.Exists(ErBnaam) Then
                ' Using closes the reader before the same file is rewritten below.
                Using checkReader = New System.IO.StreamReader(ErBnaam)
                    Dim checkString = checkReader.ReadLine
                    checkString = checkString.Replace("""", "")
                    If checkString.Substring(2, 1) = "," Then monthlyFix = True
                End Using
            End If

            If monthlyFix Then
                ErBnaam = Pad & "maslk.fix"
                If System.IO.File.Exists(ErBnaam) Then System.IO.File.WriteAllText(ErBnaam, System.IO.File.ReadAllText(ErBnaam).Replace(",", ";"))

                ErBnaam = Pad & WgNr & "\" & WgNr & "lk.dat"
                If System.IO.File.Exists(ErBnaam) Then System.IO.File.WriteAllText(ErBnaam, System.IO.File.ReadAllText(ErBnaam).Replace(",", ";"))
            End If

        Catch ex As Exception
            ErModule = "LoonCodes - frm_PrintLoonCode - ConversieLoonCodeBestand"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A zero amount is stored as an empty string and any other amount as the number's text.
    ''' Leaving the field always marks the data as changed.
    ''' </summary>
    Private Sub lgs_LoonCodeBedrag_Leave(sender As Object, e As EventArgs) Handles lgs_LoonCodeBedrag.Leave
        Try
            If lgs_LoonCodeBedrag.GetalAsDouble = 0 Then
                LK8(currentLoonCode - 100) = ""
            Else
                LK8(currentLoonCode - 100) = lgs_LoonCodeBedrag.GetalAsDouble.ToString
            End If

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lgs_OverUren_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_LoonCodeBedrag_TextChanged(sender As Object, e As EventArgs) Handles lgs_LoonCodeBedrag.TextChanged
        Try

            fase = 0 : ErBnaam = ""

            If Not throughCode Then gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lgs_LoonCodeBedrag_TextChanged"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonCodes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_LoonCodes.SelectedIndexChanged
    End Sub
End Class
