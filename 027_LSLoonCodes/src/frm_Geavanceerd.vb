''' <summary>
''' Shows and edits the settings of the current loon code, all kept as single characters at fixed
''' positions of the LK4 string at index currentLoonCode - 100, plus one LK3 value and the LK7 text.
''' Load calls the Set methods in a fixed order to fill the type list, ten basis checkboxes, three
''' radio buttons and several sector-dependent checkboxes, with throughCode held True so the
''' CheckedChanged handlers do not set gegevensGewijzigd while the form is being filled. User
''' changes only set gegevensGewijzigd; OK runs GegevensToArray, which rebuilds the string position
''' by position from the controls and then closes the form. GetSoortKeuze and the SelectedIndex
''' branches of GegevensToArray form a round trip, so the list item read back is the one that was
''' written. Several options share position 27, so the order of the writes there decides which
''' letter remains.
''' </summary>
Public Class frm_Geavanceerd

    ''' <summary>
    ''' Load reads this once, to build the window title after currentLoonCode, so it must be filled
    ''' before the form is shown; changing it later does not update the title.
    ''' </summary>
    Public loonCodeOmschrijving As String

    ''' <summary>
    ''' Enter becomes a Tab keystroke so it moves focus to the next control; F1 and F2 both open the
    ''' same help page for this form.
    ''' </summary>
    Private Sub frm_Geavanceerd_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Every method here first resets Fase and ErBnaam and, on an exception, stores its own
            ' name in ErModule before calling ErPres, so the place of the failure can be told
            ' apart.
            Fase = 0
            ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                ' SendKeys.Send posts the keystroke to the active window, so focus moves as if the
                ' user had pressed Tab.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/looncode-geavanceerd-logisal")
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-frm_Geavanceerd_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills every control from the current LK4 string. Checking a box in code raises
    ''' CheckedChanged, so throughCode stays True for the whole fill; without it the handlers would
    ''' set gegevensGewijzigd before the user has changed anything.
    ''' </summary>
    Private Sub frm_Geavanceerd_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""

            throughCode = True

            Dim frmLL = frm_LoonCode

            ' Example: with currentLoonCode 140 and loonCodeOmschrijving "Overuren", the title
            ' reads "Geavanceerde instellingen van 140 Overuren.".
            Text = "Geavanceerde instellingen van " & currentLoonCode & " " & loonCodeOmschrijving & "."

            lbl_FormTitle.Text = "Bekijk eerst de instelling van standaard meegeleverde looncodes." & Environment.NewLine _
                & "In de middelste kolom bepaalt u of deze looncode meegeteld wordt in de verschillende grondslagen." & Environment.NewLine _
                & "Rechts bepaalt u bijvoorbeeld of deze looncode meegeteld wordt in de kostprijs. " & Environment.NewLine _
                & "Maar rechts vindt u ook of dit bijzonder loon is of dus tabelloon." & Environment.NewLine _
                & "Voor alle instelling draagt u zelf verantwoordelijkheid. Raadpleeg in geval van twijfel de helpdesk."

            ' SetTyperingen has to run before SetGrondslagen, because SetGrondslagen sets
            ' lst_Typeringen.SelectedIndex and needs the 23 items to be in the list already.
            SetTyperingen()         ' Aangereikte typeringen

            ' SetGrondslagen also sets grp_SoortUren.Visible, but SetGroupSoortUren below sets it
            ' again from the hour flags, so that later result is the one shown.
            SetGrondslagen()        ' Grondslagen

            SetKostPrijsBijzonderLoon()   ' Kostprijs en Bijzonder loon

            ' This reads a 1, 2 or 3 at position 29. SetDagVergoeding, called two steps later,
            ' looks for D, Z or R at the same position and overrides this choice when it finds
            ' one.
            SetGroupSoortUren()     ' Soort uur en Soort loon t.a.v. uren's

            SetOrt()                ' Zorg en Welzijn ORT

            ' Only sets Checked from a Y at position 27; this box is never hidden by the code
            ' here.
            SetSalarySplit()        ' Salary Split

            SetDagVergoeding()      ' Dagvergoeding

            SetBankSparen()         ' Banksparen

            SetWkr()                ' WKR (Werkkostenregeling)

            ' SetTSF and SetVakbon use the same eight sector IDs, with F and V at the single
            ' position 27, so at most one of the two boxes starts checked.
            SetTSF()

            SetVakbon()

            ' Each Set method catches its own exceptions, so a failing setter neither stops the
            ' ones after it nor leaves throughCode stuck at True.
            throughCode = False

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-frm_Geavanceerd_Load"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub cmd_OK_Click(sender As System.Object, e As System.EventArgs) Handles cmd_OK.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' In this form, the controls are written back into LK4 only through this call. Closing
            ' the window any other way leaves the string as it was, even if gegevensGewijzigd was
            ' already set.
            GegevensToArray()

            ' GegevensToArray handles its own exceptions, so the form closes even when writing
            ' back fails partway.
            Close()

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-cmd_OK_Click"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Function GetSoortKeuze() As Integer
        ' Turns the flags in the LK4 string into a typering number from 0 to 21, or -1 when no
        ' flag is set, by testing positions in a fixed order where the first match wins. The
        ' letters at 27 and the digits at 25 are tested before the J flags from 23 down to 10, so
        ' a string with more than one flag resolves to the one tested first. SetGrondslagen adds
        ' one to the result to pick the list item, which makes -1 select Geen at index 0.
        Try
            Fase = 0
            ErBnaam = ""

            ' A K at position 18 is checked first. It is also copied to position 27, where the K
            ' item of GegevensToArray writes it, and 14 is returned, the same as for a K at 27.
            If LK4(currentLoonCode - 100).Substring(18, 1) = "K" Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "K" & LK4(currentLoonCode - 100).Substring(28)
                Return 14
            ElseIf LK4(currentLoonCode - 100).Substring(27, 1) = "T" Then
                ' Example: position 27 holds T, so 21 is returned and SetGrondslagen selects item
                ' 22, the item that GegevensToArray turns back into a T.
                Return 21
            ElseIf LK4(currentLoonCode - 100).Substring(25, 1) = "3" Then
                ' A 3 at position 25 gives 20 (list item 21), and a 2 tested further down gives 13
                ' (list item 14); these are the digits GegevensToArray writes for those items.
                Return 20
            ElseIf LK4(currentLoonCode - 100).Substring(27, 1) = "V" Then
                Return 19
            ElseIf LK4(currentLoonCode - 100).Substring(27, 1) = "W" Then
                Return 18
            ElseIf LK4(currentLoonCode - 100).Substring(27, 1) = "C" Then
                Return 17
            ElseIf LK4(currentLoonCode - 100).Substring(27, 1) = "E" Then
                Return 16
            ElseIf LK4(currentLoonCode - 100).Substring(27, 1) = "A" Then
                Return 15
            ElseIf LK4(currentLoonCode - 100).Substring(27, 1) = "K" Then
                Return 14
            ElseIf LK4(currentLoonCode - 100).Substring(25, 1) = "2" Then
                Return 13
            ElseIf LK4(currentLoonCode - 100).Substring(23, 1) = "J" Then
                ' Positions 23 and 24 are returned crossed, 23 giving 12 and 24 giving 11, to
                ' match GegevensToArray, where item 13 writes position 23 and item 12 writes
                ' position 24.
                Return 12
            ElseIf LK4(currentLoonCode - 100).Substring(24, 1) = "J" Then
                Return 11
            ElseIf LK4(currentLoonCode - 100).Substring(21, 1) = "J" Then
                Return 10
            ElseIf LK4(currentLoonCode - 100).Substring(20, 1) = "J" Then
                Return 9
            ElseIf LK4(currentLoonCode - 100).Substring(19, 1) = "J" Then
                Return 8
            ElseIf LK4(currentLoonCode - 100).Substring(18, 1) = "J" Then
                ' The J tests skip position 17 (kostprijs) and 22 (ORT). From position 18 to 21
                ' the result is therefore position minus 11, for example 18 gives 7, while
                ' positions 10 to 16 give position minus 10.
                Return 7
            ElseIf LK4(currentLoonCode - 100).Substring(16, 1) = "J" Then
                Return 6
            ElseIf LK4(currentLoonCode - 100).Substring(15, 1) = "J" Then
                Return 5
            ElseIf LK4(currentLoonCode - 100).Substring(14, 1) = "J" Then
                Return 4
            ElseIf LK4(currentLoonCode - 100).Substring(13, 1) = "J" Then
                Return 3
            ElseIf LK4(currentLoonCode - 100).Substring(12, 1) = "J" Then
                Return 2
            ElseIf LK4(currentLoonCode - 100).Substring(11, 1) = "J" Then
                Return 1
            ElseIf LK4(currentLoonCode - 100).Substring(10, 1) = "J" Then
                ' Position 10 gives 0, which becomes list index 1, the first real typering.
                Return 0
            ElseIf LK4(currentLoonCode - 100).Substring(27, 1) = "T" Then
                Return 21
            Else
                ' No flag found: -1, so the list starts on Geen.
                Return -1
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-cmd_OK_Click"
            ErPres()
            ' A string too short for these Substring calls throws, and also ends here as -1, which
            ' shows Geen.
            Return -1
        End Try
    End Function

    '--------------------------------------------------------------------------------

    Private Sub SetGroupSoortUren()
        ' Chooses the labels and the selection of the three radio buttons from the typering flags.
        ' For an hour typering (positions 11, 13, 14 or 15) the buttons choose how the hours
        ' count, from a 1, 2 or 3 at position 29. For a period typering (positions 10 or 12) only
        ' buttons 1 and 3 are offered. GegevensToArray tests the same position groups in the same
        ' order when it writes position 29 back.
        Try
            Fase = 0
            ErBnaam = ""

            ' Because the block below shows the group again for the hour and period flags, the
            ' only net effect of this test is to hide the group when position 25 is J and none of
            ' positions 10 to 15 is.
            If LK4(currentLoonCode - 100).Substring(11, 1) <> "J" And _
               LK4(currentLoonCode - 100).Substring(13, 1) <> "J" And _
               LK4(currentLoonCode - 100).Substring(14, 1) <> "J" And _
               LK4(currentLoonCode - 100).Substring(15, 1) <> "J" And _
               LK4(currentLoonCode - 100).Substring(25, 1) <> "J" Then
                grp_SoortUren.Visible = True
            Else
                grp_SoortUren.Visible = False
            End If

            If LK4(currentLoonCode - 100).Substring(14, 1) = "J" _
            Or LK4(currentLoonCode - 100).Substring(15, 1) = "J" _
            Or LK4(currentLoonCode - 100).Substring(11, 1) = "J" _
            Or LK4(currentLoonCode - 100).Substring(13, 1) = "J" Then
                grp_SoortUren.Text = "Soort uur"
                rdb_SoortUren1.Text = "Meetellen bij gewone uren"
                rdb_SoortUren2.Text = "Meetellen bij overuren"
                rdb_SoortUren3.Text = "Nergens bij meetellen"
                grp_SoortUren.Visible = True
                ' Example: Bruto overuren sets position 14, and a 2 at position 29 then checks the
                ' second button, Meetellen bij overuren; any character other than 1, 2 or 3 falls
                ' back to the first button.
                If LK4(currentLoonCode - 100).Substring(29, 1) = "1" Then
                    rdb_SoortUren1.Checked = True
                ElseIf LK4(currentLoonCode - 100).Substring(29, 1) = "2" Then
                    rdb_SoortUren2.Checked = True
                ElseIf LK4(currentLoonCode - 100).Substring(29, 1) = "3" Then
                    rdb_SoortUren3.Checked = True
                Else
                    rdb_SoortUren1.Checked = True
                End If
                ' chk_Cordares is shown and set from an S at position 27 only for SectorID 003,
                ' and only inside this hours branch; in every other case it keeps whatever state
                ' it already had.
                If SectorID = "003" Then
                    ' DOR Regeling Cordares
                    If LK4(currentLoonCode - 100).Substring(27, 1) = "S" Then
                        chk_Cordares.Checked = True
                    Else
                        chk_Cordares.Checked = False
                    End If
                    chk_Cordares.Visible = True
                End If
            ElseIf LK4(currentLoonCode - 100).Substring(10, 1) = "J" _
            Or LK4(currentLoonCode - 100).Substring(12, 1) = "J" Then
                grp_SoortUren.Text = "Soort loon t.a.v. gewerkte uren"
                rdb_SoortUren1.Text = "Normaal loon voor gewerkte tijd"
                rdb_SoortUren3.Text = "Niet tellen bij uren (bijv. toeslagloon)"
                ' Only 3 is kept as a separate choice here; a 1, a 2 or anything else shows as the
                ' first button, and GegevensToArray then writes 1 for it.
                If LK4(currentLoonCode - 100).Substring(29, 1) = "3" Then
                    rdb_SoortUren3.Checked = True
                Else
                    rdb_SoortUren1.Checked = True
                End If
                ' With button 2 hidden, a period typering offers only the choice between counting
                ' as normal wage and not counting.
                rdb_SoortUren2.Visible = False
                grp_SoortUren.Visible = True
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetGroupSoortUren"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub SetOrt()
        ' Decides whether chk_ORT applies and what its label says. IsEI or one of seven sector IDs
        ' make it visible, and a T at position 22 checks it. The label is set in two steps and the
        ' sector test runs second, so for SectorID 009 the sector text replaces the IsEI text.
        Try
            Fase = 0
            ErBnaam = ""

            If IsEI Then
                chk_ORT.Text = "Verhoogt de pensioengrondslag"
            End If

            If SectorID = "009" Then
                chk_ORT.Text = "Grafisch ploegentoeslag"
            ElseIf SectorID = "032" Or SectorID = "028" Or SectorID = "030" Or SectorID = "031" Then
                chk_ORT.Text = "Variabele voor pensioen"
            End If

            If IsEI Or SectorID = "035" Or SectorID = "054" Or SectorID = "009" _
            Or SectorID = "032" Or SectorID = "028" Or SectorID = "030" Or SectorID = "031" Then
                chk_ORT.Visible = True
                If LK4(currentLoonCode - 100).Substring(22, 1) = "T" Then
                    chk_ORT.Checked = True
                Else
                    chk_ORT.Checked = False
                End If
            Else
                ' When hidden, the box is not set from position 22, yet GegevensToArray still
                ' writes that position from its Checked state.
                chk_ORT.Visible = False
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetOrt"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub SetSalarySplit()
        ' A Y at position 27 checks the box; when saving, a checked box writes Y at 27 after the
        ' typering letter and the S, so it replaces either of them.
        Try
            Fase = 0
            ErBnaam = ""

            If LK4(currentLoonCode - 100).Substring(27, 1) = "Y" Then
                chk_SalarySplit.Checked = True
            Else
                chk_SalarySplit.Checked = False
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetSalarySplit"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub SetDagVergoeding()
        ' Reads the letters that GegevensToArray writes at position 29 when neither an hour nor a
        ' period typering is set: D for button 2, Z for button 3, R for button 1. Any other
        ' character leaves the buttons as SetGroupSoortUren set them.
        Try
            Fase = 0
            ErBnaam = ""

            If LK4(currentLoonCode - 100).Substring(29, 1) = "D" Then
                rdb_SoortUren2.Checked = True
            ElseIf LK4(currentLoonCode - 100).Substring(29, 1) = "Z" Then
                rdb_SoortUren3.Checked = True
            ElseIf LK4(currentLoonCode - 100).Substring(29, 1) = "R" Then
                rdb_SoortUren1.Checked = True
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetDagVergoeding"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub SetVakbon()
        ' Shows chkVakbon for eight sector IDs and checks it when position 27 holds V. Outside
        ' those sectors it is hidden and also unchecked, because GegevensToArray writes V from
        ' Checked without looking at Visible.
        Try
            If SectorID = "012" _
            Or SectorID = "003" _
            Or SectorID = "006" _
            Or SectorID = "056" _
            Or SectorID = "057" _
            Or SectorID = "058" _
            Or SectorID = "059" _
            Or SectorID = "060" Then
                chkVakbon.Visible = True
                If LK4(currentLoonCode - 100).Substring(27, 1) = "V" Then
                    chkVakbon.Checked = True
                Else
                    chkVakbon.Checked = False
                End If
            Else
                chkVakbon.Visible = False
                chkVakbon.Checked = False
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetVakBon"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same sector list as SetVakbon, with an F at position 27 instead of a V.
    ''' </summary>
    Private Sub SetTSF()
        Try
            If SectorID = "012" _
            Or SectorID = "003" _
            Or SectorID = "006" _
            Or SectorID = "056" _
            Or SectorID = "057" _
            Or SectorID = "058" _
            Or SectorID = "059" _
            Or SectorID = "060" Then
                chkTSF.Visible = True
                If LK4(currentLoonCode - 100).Substring(27, 1) = "F" Then
                    chkTSF.Checked = True
                Else
                    chkTSF.Checked = False
                End If
            Else
                chkTSF.Visible = False
                ' Unchecking here prevents GegevensToArray, which tests only Checked, from writing
                ' F for a sector where the box is not shown.
                chkTSF.Checked = False
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetTSF"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub SetBankSparen()
        ' Offers banksparen only when position 23 or 24 is J, which is list item 13 or 12; a B at
        ' position 27 checks it.
        Try
            Fase = 0
            ErBnaam = ""

            If LK4(currentLoonCode - 100).Substring(23, 1) = "J" Or _
               LK4(currentLoonCode - 100).Substring(24, 1) = "J" Then
                If LK4(currentLoonCode - 100).Substring(27, 1) = "B" Then
                    chk_BankSparen.Checked = True
                Else
                    chk_BankSparen.Checked = False
                End If
                chk_BankSparen.Visible = True
            Else
                ' The box is both hidden and unchecked; GegevensToArray also tests Visible before
                ' writing B, so a hidden box is kept from writing in two ways.
                chk_BankSparen.Checked = False
                chk_BankSparen.Visible = False
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetBankSparen"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub SetWkr()
        ' Shows chk_Wkr only when the LK3 entry for this code is one of six values, "12", "13",
        ' "17", "18", "20" or "21", and checks it when position 27 holds R.
        Try
            Fase = 0
            ErBnaam = ""

            Dim showControl As Boolean = False

            Select Case LK3(currentLoonCode - 100)
                Case "12"
                    showControl = True
                Case "13"
                    showControl = True
                Case "17"
                    showControl = True
                Case "18"
                    showControl = True
                Case "20"
                    showControl = True
                Case "21"
                    showControl = True
            End Select

            If showControl = True Then
                chk_Wkr.Visible = True
                If LK4(currentLoonCode - 100).Substring(27, 1) = "R" Then
                    chk_Wkr.Checked = True
                Else
                    chk_Wkr.Checked = False
                End If
            Else
                ' When hidden, Checked is left as it is; GegevensToArray tests Visible first, so
                ' it does not write R for this box.
                chk_Wkr.Visible = False
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetWkr"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub SetTyperingen()
        ' The place of each item is the index used everywhere else: GetSoortKeuze result plus one
        ' on load, and the SelectedIndex branches of GegevensToArray on save. Reordering or
        ' inserting items changes which flag a choice reads and writes.
        Try
            Fase = 0
            ErBnaam = ""

            ' Index 0 is chosen when GetSoortKeuze finds no flag, and on save it writes no
            ' typering flag.
            lst_Typeringen.Items.Add("Geen")
            lst_Typeringen.Items.Add("Bruto loon p periode")
            lst_Typeringen.Items.Add("Bruto loon per uur")
            lst_Typeringen.Items.Add("Netto loon p periode")
            lst_Typeringen.Items.Add("Netto loon p uur")
            lst_Typeringen.Items.Add("Bruto overuren")
            lst_Typeringen.Items.Add("Netto overuren")
            ' Index 7 shows the kostprijs notice in lst_Typeringen_Click.
            lst_Typeringen.Items.Add("Vakantiegeld")
            lst_Typeringen.Items.Add("Alg. onkostenvergoeding")
            lst_Typeringen.Items.Add("Huiswerk reiskosten")
            lst_Typeringen.Items.Add("Pre/vroegpensioen uitkering")
            lst_Typeringen.Items.Add("Levenslooppremie")
            ' Index 12 and the next item, 13, open frm_Koppeling from lst_Typeringen_Click and
            ' keep an LK7 value of 900 or more.
            lst_Typeringen.Items.Add("Handmatige inhouding")
            lst_Typeringen.Items.Add("Wg-deel ve premie")
            lst_Typeringen.Items.Add("Netto 3e bankrek.")
            lst_Typeringen.Items.Add("Kinderopvang vergoeding")
            lst_Typeringen.Items.Add("Bijtelling Auto vd zaak")
            lst_Typeringen.Items.Add("Eigen bijdrage AutoZaak")
            lst_Typeringen.Items.Add("Arbeidsvoorwaardenbedrag")
            lst_Typeringen.Items.Add("Loon natura")
            lst_Typeringen.Items.Add("Aanvulling op uitkering")
            lst_Typeringen.Items.Add("Voorschot")
            lst_Typeringen.Items.Add("Tegenboeking Resv.Soc.L.Vakgeld")

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetTyperingen"
            ErPres()
        End Try

    End Sub

    '--------------------------------------------------------------------------------

    Private Sub SetGrondslagen()
        ' Positions 0 to 9 hold one digit per basis. Each checkbox takes its caption from
        ' Grondslagen(1) to Grondslagen(10), so that array is used from index 1, and a box is
        ' checked when its digit converts to a number other than zero.
        Try
            Fase = 0
            ErBnaam = ""

            chk_Grondslag1.Text = Grondslagen(1)
            ' Example: a string starting with 1010000000 checks boxes 1 and 3 and leaves the other
            ' eight unchecked.
            chk_Grondslag1.Checked = Convert.ToBoolean(ConvertToInt32(LK4(currentLoonCode - 100).Substring(0, 1)))
            chk_Grondslag2.Text = Grondslagen(2)
            chk_Grondslag2.Checked = Convert.ToBoolean(ConvertToInt32(LK4(currentLoonCode - 100).Substring(1, 1)))
            chk_Grondslag3.Text = Grondslagen(3)
            chk_Grondslag3.Checked = Convert.ToBoolean(ConvertToInt32(LK4(currentLoonCode - 100).Substring(2, 1)))
            chk_Grondslag4.Text = Grondslagen(4)
            chk_Grondslag4.Checked = Convert.ToBoolean(ConvertToInt32(LK4(currentLoonCode - 100).Substring(3, 1)))
            chk_Grondslag5.Text = Grondslagen(5)
            chk_Grondslag5.Checked = Convert.ToBoolean(ConvertToInt32(LK4(currentLoonCode - 100).Substring(4, 1)))
            chk_Grondslag6.Text = Grondslagen(6)
            chk_Grondslag6.Checked = Convert.ToBoolean(ConvertToInt32(LK4(currentLoonCode - 100).Substring(5, 1)))
            chk_Grondslag7.Text = Grondslagen(7)
            chk_Grondslag7.Checked = Convert.ToBoolean(ConvertToInt32(LK4(currentLoonCode - 100).Substring(6, 1)))
            chk_Grondslag8.Text = Grondslagen(8)
            chk_Grondslag8.Checked = Convert.ToBoolean(ConvertToInt32(LK4(currentLoonCode - 100).Substring(7, 1)))
            chk_Grondslag9.Text = Grondslagen(9)
            chk_Grondslag9.Checked = Convert.ToBoolean(ConvertToInt32(LK4(currentLoonCode - 100).Substring(8, 1)))
            chk_Grondslag10.Text = Grondslagen(10)
            chk_Grondslag10.Checked = Convert.ToBoolean(ConvertToInt32(LK4(currentLoonCode - 100).Substring(9, 1)))

            Dim index As Integer = GetSoortKeuze()
            ' Results 1, 3, 4, 5 and 13 (list items 2, 4, 5, 6 and 14) hide the group here;
            ' SetGroupSoortUren, called later in Load, sets the visibility again.
            If index <> 1 And index <> 3 And index <> 4 And index <> 5 And index <> 13 Then
                grp_SoortUren.Visible = True
            Else
                grp_SoortUren.Visible = False
            End If
            ' The result runs from -1 to 21, so adding one covers all 23 list items. Example: -1
            ' selects 0 (Geen), and 6, from a J at position 16, selects 7 (Vakantiegeld).
            lst_Typeringen.SelectedIndex = index + 1

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetGrondslagen"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub SetKostPrijsBijzonderLoon()
        ' A J at position 17 checks kostprijs and a 1 at position 30 checks bijzonder loon. The If
        ' gives an Integer, which becomes True for 1 and False for 0 when it is assigned to
        ' Checked.
        Try
            Fase = 0
            ErBnaam = ""

            chk_KostPrijs.Checked = If(LK4(currentLoonCode - 100).Substring(17, 1) = "J", 1, 0)
            chk_BijzonderLoon.Checked = If(LK4(currentLoonCode - 100).Substring(30, 1) = "1", 1, 0)

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetKostPrijsBijzonderLoon"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub GegevensToArray()
        ' Rebuilds the LK4 string for this code from the controls, in a fixed order: basis digits,
        ' clearing of the typering flags, the selected typering, kostprijs and bijzonder loon, the
        ' hour kind at position 29, the single letters at position 27, and ORT at 22. Each step
        ' splices in exactly as many characters as it removes, so the length of the string never
        ' changes.
        Try
            Fase = 0
            ErBnaam = ""

            ' Example: boxes 1 and 3 checked give "1010000000". The first digit is a String, and
            ' the & operator turns each following Integer into "1" or "0".
            Dim newLine As String = If(chk_Grondslag1.Checked = True, "1", "0")
            newLine = newLine & If(chk_Grondslag2.Checked = True, 1, 0)
            newLine = newLine & If(chk_Grondslag3.Checked = True, 1, 0)
            newLine = newLine & If(chk_Grondslag4.Checked = True, 1, 0)
            newLine = newLine & If(chk_Grondslag5.Checked = True, 1, 0)
            newLine = newLine & If(chk_Grondslag6.Checked = True, 1, 0)
            newLine = newLine & If(chk_Grondslag7.Checked = True, 1, 0)
            newLine = newLine & If(chk_Grondslag8.Checked = True, 1, 0)
            newLine = newLine & If(chk_Grondslag9.Checked = True, 1, 0)
            newLine = newLine & If(chk_Grondslag10.Checked = True, 1, 0)
            ' Only positions 0 to 9 are replaced; Substring(10) keeps the rest of the string.
            LK4(currentLoonCode - 100) = newLine & LK4(currentLoonCode - 100).Substring(10)

            ' Position 27 is set to N first, so a letter from an option that is now unchecked, or
            ' from an earlier typering, does not survive; the writes further down put back
            ' whichever letter applies.
            LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "N" & LK4(currentLoonCode - 100).Substring(28)
            ' Clears the type flags at 10-16 and, on the next lines, 18-21, 23-24 and a 2 or 3 at
            ' 25 (back to the templates' R). This leaves at most one type flag after the selection
            ' is written. Positions 17 (kostprijs) and 22 (ORT) sit between these ranges and are
            ' written on their own further down.
            LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 10) & "NNNNNNN" & LK4(currentLoonCode - 100).Substring(17)
            LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 18) & "NNNN" & LK4(currentLoonCode - 100).Substring(22)
            LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 23) & "NN" & LK4(currentLoonCode - 100).Substring(25)
            If LK4(currentLoonCode - 100).Substring(25, 1) = "2" Or LK4(currentLoonCode - 100).Substring(25, 1) = "3" Then LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 25) & "R" & LK4(currentLoonCode - 100).Substring(26)

            ' SelectedIndex 0, or -1 when nothing is selected, matches no branch, so the string
            ' keeps only the cleared flags.
            If lst_Typeringen.SelectedIndex = 1 Then
                ' Indexes 1 to 7 write J at position index + 9, for example index 5 at position
                ' 14.
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 10) & "J" & LK4(currentLoonCode - 100).Substring(11)
            ElseIf lst_Typeringen.SelectedIndex = 2 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 11) & "J" & LK4(currentLoonCode - 100).Substring(12)
            ElseIf lst_Typeringen.SelectedIndex = 3 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 12) & "J" & LK4(currentLoonCode - 100).Substring(13)
            ElseIf lst_Typeringen.SelectedIndex = 4 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 13) & "J" & LK4(currentLoonCode - 100).Substring(14)
            ElseIf lst_Typeringen.SelectedIndex = 5 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 14) & "J" & LK4(currentLoonCode - 100).Substring(15)
            ElseIf lst_Typeringen.SelectedIndex = 6 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 15) & "J" & LK4(currentLoonCode - 100).Substring(16)
            ElseIf lst_Typeringen.SelectedIndex = 7 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 16) & "J" & LK4(currentLoonCode - 100).Substring(17)
            ElseIf lst_Typeringen.SelectedIndex = 8 Then
                ' Indexes 8 to 11 write at position index + 10, skipping the kostprijs position
                ' 17.
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 18) & "J" & LK4(currentLoonCode - 100).Substring(19)
            ElseIf lst_Typeringen.SelectedIndex = 9 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 19) & "J" & LK4(currentLoonCode - 100).Substring(20)
            ElseIf lst_Typeringen.SelectedIndex = 10 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 20) & "J" & LK4(currentLoonCode - 100).Substring(21)
            ElseIf lst_Typeringen.SelectedIndex = 11 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 21) & "J" & LK4(currentLoonCode - 100).Substring(22)
            ElseIf lst_Typeringen.SelectedIndex = 12 Then
                ' Index 12 writes position 24 and index 13 writes position 23; GetSoortKeuze reads
                ' them back in the same crossed way.
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 24) & "J" & LK4(currentLoonCode - 100).Substring(25)
            ElseIf lst_Typeringen.SelectedIndex = 13 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 23) & "J" & LK4(currentLoonCode - 100).Substring(24)
            ElseIf lst_Typeringen.SelectedIndex = 14 Then
                ' Indexes 14 and 21 put a digit at position 25 instead of a J, and indexes 15 to
                ' 20 and 22 put a letter at position 27.
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 25) & "2" & LK4(currentLoonCode - 100).Substring(26)
            ElseIf lst_Typeringen.SelectedIndex = 15 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "K" & LK4(currentLoonCode - 100).Substring(28)
            ElseIf lst_Typeringen.SelectedIndex = 16 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "A" & LK4(currentLoonCode - 100).Substring(28)
            ElseIf lst_Typeringen.SelectedIndex = 17 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "E" & LK4(currentLoonCode - 100).Substring(28)
            ElseIf lst_Typeringen.SelectedIndex = 18 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "C" & LK4(currentLoonCode - 100).Substring(28)
            ElseIf lst_Typeringen.SelectedIndex = 19 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "W" & LK4(currentLoonCode - 100).Substring(28)
            ElseIf lst_Typeringen.SelectedIndex = 20 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "V" & LK4(currentLoonCode - 100).Substring(28)
            ElseIf lst_Typeringen.SelectedIndex = 21 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 25) & "3" & LK4(currentLoonCode - 100).Substring(26)
            ElseIf lst_Typeringen.SelectedIndex = 22 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "T" & LK4(currentLoonCode - 100).Substring(28)
            End If
            If chk_KostPrijs.Checked Then
                ' Kostprijs gets J or N in every case, whatever position 17 held before.
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 17) & "J" & LK4(currentLoonCode - 100).Substring(18)
            Else
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 17) & "N" & LK4(currentLoonCode - 100).Substring(18)
            End If

            If chk_BijzonderLoon.Checked Then
                ' Position 30 likewise always ends up 1 or 0.
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 30) & "1" & LK4(currentLoonCode - 100).Substring(31)
            Else
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 30) & "0" & LK4(currentLoonCode - 100).Substring(31)
            End If

            ' These tests read the flags that were just written, so position 29 follows the new
            ' typering. Example: item 5 (Bruto overuren) sets position 14, so this branch runs,
            ' and with button 2 checked a 2 is written.
            If LK4(currentLoonCode - 100).Substring(11, 1) = "J" Or _
               LK4(currentLoonCode - 100).Substring(13, 1) = "J" Or _
               LK4(currentLoonCode - 100).Substring(14, 1) = "J" Or _
               LK4(currentLoonCode - 100).Substring(15, 1) = "J" Then
                If rdb_SoortUren1.Checked Then
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "1" & LK4(currentLoonCode - 100).Substring(30)
                ElseIf rdb_SoortUren2.Checked Then
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "2" & LK4(currentLoonCode - 100).Substring(30)
                Else
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "3" & LK4(currentLoonCode - 100).Substring(30)
                End If
            ElseIf LK4(currentLoonCode - 100).Substring(10, 1) = "J" Or _
               LK4(currentLoonCode - 100).Substring(12, 1) = "J" Then
                ' For a period typering, button 3 writes 3 and anything else writes 1, matching
                ' the two buttons SetGroupSoortUren leaves visible.
                If rdb_SoortUren3.Checked Then
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "3" & LK4(currentLoonCode - 100).Substring(30)
                Else
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "1" & LK4(currentLoonCode - 100).Substring(30)
                End If
            Else
                ' Neither an hour nor a period typering: the buttons are stored as letters, D for
                ' button 2, Z for button 3 and R for button 1, which SetDagVergoeding reads back.
                If rdb_SoortUren2.Checked Then
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "D" & LK4(currentLoonCode - 100).Substring(30)
                ElseIf rdb_SoortUren3.Checked Then
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "Z" & LK4(currentLoonCode - 100).Substring(30)
                Else
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "R" & LK4(currentLoonCode - 100).Substring(30)
                End If
            End If

            ' S, Y, B and R each replace the whole character at position 27, in that order, so
            ' when several are checked the last one remains, and any of them replaces a typering
            ' letter written above.
            If chk_Cordares.Checked Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "S" & LK4(currentLoonCode - 100).Substring(28)
            End If


            If chk_SalarySplit.Checked Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "Y" & LK4(currentLoonCode - 100).Substring(28)
            End If

            ' ORT is written from Checked even when chk_ORT is hidden, so position 22 ends up T or
            ' N in every case.
            If chk_ORT.Checked Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 22) & "T" & LK4(currentLoonCode - 100).Substring(23)
            Else
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 22) & "N" & LK4(currentLoonCode - 100).Substring(23)
            End If

            ' A hidden box cannot write B here; a visible but unchecked box leaves position 27 as
            ' the earlier writes left it.
            If chk_BankSparen.Visible Then
                If chk_BankSparen.Checked Then
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "B" & LK4(currentLoonCode - 100).Substring(28)
                End If
            End If

            ' Same guard as for banksparen: only a box that is both visible and checked writes R.
            If chk_Wkr.Visible Then
                If chk_Wkr.Checked Then
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "R" & LK4(currentLoonCode - 100).Substring(28)
                End If
            End If

            ' F and V are written through VervangDeelString with 28. SetTSF and SetVakbon uncheck
            ' these boxes outside their sectors, because only Checked is tested here.
            If chkTSF.Checked Then
                LK4(currentLoonCode - 100) = VervangDeelString(LK4(currentLoonCode - 100), 28, "F")
            End If

            If chkVakbon.Checked Then
                LK4(currentLoonCode - 100) = VervangDeelString(LK4(currentLoonCode - 100), 28, "V")
            End If

            ' Reached only when every write above ran without an exception.
            Fase = 99

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-GegevensToArray"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub lst_Typeringen_Click(sender As System.Object, e As System.EventArgs) Handles lst_Typeringen.Click
        ' Reacts to a click in the type list. It asks for confirmation before loon code 100 is
        ' changed, shows a notice for item 7, and for items 12 and 13 opens frm_Koppeling with
        ' koppeling taken from LK7. For any other item, an LK7 value of 900 or more is reset to
        ' "000".
        Try
            Fase = 0
            ErBnaam = ""

            throughCode = True

            If currentLoonCode = 100 Then
                If MessageBox.Show("U wijzigt looncode 100! Wilt u doorgaan?", "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                    ' Answering No puts the list back on Geen, index 0, not on the item selected
                    ' before, and leaves gegevensGewijzigd unchanged.
                    lst_Typeringen.SelectedIndex = 0
                    throughCode = False
                    Exit Sub
                End If
            End If

            If lst_Typeringen.SelectedIndex = 7 Then
                MessageBox.Show("De vakantiegeld uitkering behoort niet tot de kostprijs als de reservering vakantiegeld daartoe wel behoort." & Environment.NewLine _
                    & "Kies bewust of dit vakantiegeld wel of niet tot de kostprijs behoort.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf lst_Typeringen.SelectedIndex = 12 Or lst_Typeringen.SelectedIndex = 13 Then
                ' Example: LK7 "905" gives koppeling 5; a value below 900, such as "000", gives a
                ' negative number that is raised to 0.
                koppeling = ConvertToInt32(LK7(currentLoonCode - 100)) - 900
                If koppeling < 0 Then koppeling = 0
                Dim frmK As New frm_Koppeling
                frmK.StartPosition = FormStartPosition.Manual
                ' The dialog opens 100 pixels right of and 75 pixels below this form's top-left
                ' corner; ShowDialog is modal, so this handler waits until it closes.
                frmK.Location = New Point(Location.X + 100, Me.Location.Y + 75)
                frmK.ShowDialog()
            ElseIf Val(LK7(currentLoonCode - 100)) >= 900 Then
                LK7(currentLoonCode - 100) = "000"
            End If

            throughCode = False
            ' Set for every click except a No on loon code 100, even when the same item is clicked
            ' again.
            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-lst_Typeringen_Click"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_Grondslag1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Grondslag1.CheckedChanged
        ' The CheckedChanged handlers from here to the end follow this pattern: while throughCode
        ' is True, during Load, they return at once, so only changes made by the user set
        ' gegevensGewijzigd.
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag1_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_Grondslag2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Grondslag2.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag2_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_Grondslag3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Grondslag3.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag3_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_Grondslag4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Grondslag4.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag4_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_Grondslag5_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Grondslag5.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag5_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_Grondslag6_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Grondslag6.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag6_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_Grondslag7_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Grondslag7.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag7_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_Grondslag8_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Grondslag8.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag8_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_Grondslag9_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Grondslag9.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag9_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_Grondslag10_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Grondslag10.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag10_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_KostPrijs_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_KostPrijs.CheckedChanged
        ' Toggling kostprijs only sets gegevensGewijzigd; position 17 follows the box when OK runs
        ' GegevensToArray.
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_KostPrijs_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_BijzonderLoon_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_BijzonderLoon.CheckedChanged
        ' Position 30 is written from this box only when OK is clicked.
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_BijzonderLoon_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_ORT_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_ORT.CheckedChanged
        ' SetOrt checks this box in code during Load, which raises this event; the throughCode
        ' test keeps that from counting as a change.
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_ORT_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_SalarySplit_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_SalarySplit.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_SalarySplit_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_Cordares_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Cordares.CheckedChanged
        ' SetGroupSoortUren sets this box only for SectorID 003 with an hour typering; its S
        ' reaches position 27 on OK.
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Cordares_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_BankSparen_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_BankSparen.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_BankSparen_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chk_Wkr_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Wkr.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Wkr_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub rdb_SoortUren1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_SoortUren1.CheckedChanged
        ' Moving the check between radio buttons raises CheckedChanged on both the button losing
        ' the check and the one gaining it, so this flag can be set twice; that is harmless
        ' because it is only ever set to True.
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-rdb_SoortUren1_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub rdb_SoortUren2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_SoortUren2.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-rdb_SoortUren2_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub rdb_SoortUren3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_SoortUren3.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-rdb_SoortUren3_CheckedChanged"
            ErPres()
        End Try
    End Sub

    '--------------------------------------------------------------------------------

    Private Sub chkVakbon_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkVakbon.CheckedChanged
        ' The V at position 27 follows this box only when OK runs GegevensToArray.
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chkVakbon_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same as chkVakbon_CheckedChanged, for the F option.
    ''' </summary>
    Private Sub chkTSF_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTSF.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            If throughCode Then Exit Sub

            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chkTSF_CheckedChanged"
            ErPres()
        End Try
    End Sub
End Class
