''' <summary>
''' Lets the user view and change the export settings kept in the shared array BHP for the package
''' named in BHP(1). Load reads BHP into option buttons, a date-format list, check boxes and two
''' text boxes, and shows only the controls that package uses. Leave and FormClosing copy the
''' controls back into BHP. CmdTerug sets Oude and calls ModWg.SchrijfAfd before Close, and Close
''' raises FormClosing. Every handler except the text box Enter handlers catches failures by setting
''' ErModule to its own label and calling ErPres.
''' </summary>
Public Class frmExport
    ''' <summary>
    ''' Copies the control state into BHP as digit strings. An option group with nothing checked
    ''' leaves its BHP entry as it was.
    ''' </summary>
    Private Sub frmExport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Controle op juistheid aangebodene parameterwaarden 
            ' Zo niet onjuiste waarden corrigeren!  zie Base/Nbhp.vb

            If OptFormaat0.Checked Then BHP(4) = "0"
            If OptFormaat1.Checked Then BHP(4) = "1"
            If OptFormaat2.Checked Then BHP(4) = "2"

            ' BHP(5) takes "0" or "1" from the OptMin pair, and Load decodes it with the same
            ' mapping.
            If OptMin0.Checked Then BHP(5) = "0"
            If OptMin1.Checked Then BHP(5) = "1"

            If OptScheidingsteken0.Checked Then BHP(9) = "0"
            If Optscheidingsteken1.Checked Then BHP(9) = "1"

            'invullen van extra parameters Unit4, EXACT
            Lbl1.Visible = False
            ' Lbl1, Lbl2, txt1 and txt2 are hidden again here, which undoes the visibility Load
            ' set for the package.
            Lbl2.Visible = False
            txt1.Visible = False
            txt2.Visible = False
            ' The list's SelectedIndex is stored, and it is -1 when nothing is selected. Load
            ' restores it by index, so this value only means something while the item order added
            ' in Load stays the same.
            BHP(8) = LstDD.SelectedIndex
            ' The text is taken as it stands, including the "Geen nadere instelling" text that
            ' Load puts in txt1 for packages without extra settings.
            BHP(10) = txt1.Text
            BHP(11) = txt2.Text
            ' The encoding is inverted: a checked ChkBoekStNr gives "0" and an unchecked one gives
            ' "1". Load reverses this by checking the box when Val(BHP(12)) is 0. ChkExtraExact
            ' uses the direct mapping, where checked gives "1".
            If ChkBoekStNr.Checked = True Then BHP(12) = "0" Else BHP(12) = "1"
            If ChkExtraExact.Checked = True Then BHP(13) = "1" Else BHP(13) = "0"
            'kostenplaatspecificatie
            BHP(15) = GKpPosities.Text
            ' When KpOnderdruk is checked, the typed positions are overwritten with "9". Load
            ' checks the box again on seeing "9" and also shows "9" in GKpPosities.
            If KpOnderdruk.Checked = True Then BHP(15) = "9"

        Catch ex As Exception
            ' Any BHP entries assigned before the failing step keep their new values.
            ErModule = "WG(dn) - FrmExport - FormClosing"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Each key press resets the shared Fase and ErBnaam.
    ''' </summary>
    Private Sub frmExport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0        ' Geen fase
            ErBnaam = ""    ' Geen bewerking actief
            ' Enter vertalen naar een tab
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into Tab so focus moves to the next control. SuppressKeyPress
                ' keeps the Enter itself from reaching the focused control.
                System.Windows.Forms.SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                ' F1 and F2 both open the help page and are then suppressed.
                Help.ShowHelp(Me, "https://support.example/kennisbank/werkgever")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "WgMut - FormKeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Does the same copy as FormClosing with ElseIf chains, converts the list index through
    ''' IntegerToString, and leaves BHP(15) untouched.
    ''' </summary>
    Private Sub frmExport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Try
            ' Controle op juistheid aangebodene parameterwaarden 
            ' Zo niet onjuiste waarden corrigeren!  zie Base/Nbhp.vb
            If OptFormaat0.Checked Then
                BHP(4) = "0"
            ElseIf OptFormaat1.Checked Then
                BHP(4) = "1"
            ElseIf OptFormaat2.Checked Then
                BHP(4) = "2"
            End If

            If OptMin0.Checked Then
                BHP(5) = "0"
            ElseIf OptMin1.Checked Then
                BHP(5) = "1"
            End If

            If OptScheidingsteken0.Checked Then
                BHP(9) = "0"
            ElseIf OptScheidingsteken0.Checked = False Then
                BHP(9) = "1"
            End If

            'invullen van extra parameters Unit4, EXACT
            Lbl1.Visible = False
            Lbl2.Visible = False
            txt1.Visible = False
            txt2.Visible = False
            BHP(8) = IntegerToString(LstDD.SelectedIndex)
            BHP(10) = txt1.Text
            BHP(11) = txt2.Text
            If ChkBoekStNr.Checked = True Then BHP(12) = "0" Else BHP(12) = "1"
            If ChkExtraExact.Checked = True Then BHP(13) = "1" Else BHP(13) = "0"
        Catch ex As Exception
            ErModule = "WG(dn) - FrmExport - FrmLeave"
            ErPres()
        End Try
    End Sub

    Private Sub frmExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The header label shows WgNr followed by WG(1).
            LblWgNaam.Text = WgNr & "  " & WG(1)
            LblBH.Text = BHP(1) 'Exportpakket
            Dim Ng As Double
            ' Val returns 0 for empty or non-numeric text, so such a value selects the first
            ' format option. For example, "2" selects OptFormaat2, while "3" selects none of the
            ' three.
            Ng = Val(BHP(4))
            If Ng = 0 Then
                OptFormaat0.Checked = True
            ElseIf Ng = 1 Then
                OptFormaat1.Checked = True
            ElseIf Ng = 2 Then
                OptFormaat2.Checked = True
            End If

            Ng = Val(BHP(5))
            If Ng = 0 Then
                OptMin0.Checked = True
            ElseIf Ng = 1 Then
                OptMin1.Checked = True
            End If

            ' Only 0 and 1 are mapped here. One package case below maps this value again with a
            ' wider rule.
            Ng = Val(BHP(9))
            If Ng = 0 Then
                OptScheidingsteken0.Checked = True
            ElseIf Ng = 1 Then
                Optscheidingsteken1.Checked = True
            End If

            'invullen van extra parameters Unit4, EXACT
            ChkBoekStNr.Visible = False
            ' The item positions are the codes kept in BHP(8); for example, index 3 is "JJMMDD".
            ' The items must be added before SelectedIndex is set. If the converted value is
            ' outside -1 to 7, the assignment throws and Load jumps to the Catch before any
            ' package setup runs.
            LstDD.Items.Add("DDMMEEJJ")
            LstDD.Items.Add("EEJJMMDD")
            LstDD.Items.Add("DDMMJJ")
            LstDD.Items.Add("JJMMDD")
            LstDD.Items.Add("DDMM")
            LstDD.Items.Add("MMDD")
            LstDD.Items.Add("DD-MM-JJ")
            LstDD.Items.Add("DD-MM-EEJJ")
            LstDD.SelectedIndex = ConvertToInt32(BHP(8))
            ' The date list stays hidden unless the package case below shows it.
            LstDD.Visible = False
            LblDD.Visible = False

            ' UCase makes the match case-insensitive, so "unit4" selects the "UNIT4" case. A
            ' package not listed leaves every control in the state set above.
            Select Case UCase(BHP(1))
                Case "ACCOUNTVIEW"
                    KpOnderdruk.Visible = True
                    ' This is the only case that shows the suppress check box.
                    If BHP(15) = "9" Then KpOnderdruk.Checked = True Else KpOnderdruk.Checked = False
                    txt1.Visible = False
                Case "SAP"
                    ' Cases with no extra settings show this fixed text in txt1, and closing the
                    ' form then copies it into BHP(10).
                    txt1.Text = "Geen nadere instelling"
                    txt1.Visible = True
                Case "ACCEPT"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    Lbl1.Text = "Dagboekcode"
                    ' Defaults are written into BHP itself, and only when the stored value is
                    ' exactly "0". For example, "0" becomes "SAL", while an empty value stays
                    ' empty.
                    If BHP(10) = "0" Then BHP(10) = "SAL"
                    txt1.Text = BHP(10)
                Case "AMF2000"
                    txt1.Text = "Geen nadere instelling"
                    txt1.Visible = True
                Case "CASH"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    Lbl1.Text = "Dagboekcode"
                    If BHP(10) = "0" Then BHP(10) = "SAL"
                    txt1.Text = BHP(10)
                Case "HULST COMPUTER SYSTEMS"
                    txt1.Text = "Geen nadere instelling"
                    txt1.Visible = True
                Case "EXCEL"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    Lbl1.Text = "Dagboekcode"
                    If BHP(10) = "0" Then BHP(10) = "SAL"
                    txt1.Text = BHP(10)
                Case "INFORMER ONLINE"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    Lbl1.Text = "Dagboekcode"
                    If BHP(10) = "0" Then BHP(10) = "SAL"
                    txt1.Text = BHP(10)
                Case "OS FINANCIALS"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    Lbl1.Text = "Dagboekcode"
                    If BHP(10) = "0" Then BHP(10) = "SAL"
                    txt1.Text = BHP(10)
                Case "MUIS"
                    Lbl1.Visible = True
                    Lbl2.Visible = True
                    txt1.Visible = True
                    txt2.Visible = True
                    Lbl1.Text = "Dagboeknummer"
                    Lbl2.Text = "Tussenrekening Salaris"
                    ' This case shows both text boxes and the date list, defaulting "0" to "12"
                    ' and "2050" respectively.
                    If BHP(10) = "0" Then BHP(10) = "12"
                    If BHP(11) = "0" Then BHP(11) = "2050"
                    txt1.Text = BHP(10)
                    txt2.Text = BHP(11)
                    LstDD.Visible = True
                    LblDD.Visible = True
                Case "REELEEZEE"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    txt1.Text = BHP(10)
                    Lbl1.Text = "Dagboeknaam"
                Case "MKBOEK"
                    Lbl1.Visible = True
                    txt1.Visible = False
                    ' Here the label is shown without txt1, and the booking-number check box
                    ' carries the setting.
                    ChkBoekStNr.Visible = True
                    Lbl1.Text = "MKboek werkt met boeknummer"
                    txt1.Text = BHP(10)
                    If Val(BHP(12)) = 0 Then ChkBoekStNr.Checked = True Else ChkBoekStNr.Checked = False
                Case "MINIPAK"
                    txt1.Text = "Geen nadere instelling"
                    txt1.Visible = True
                Case "SNELSTART"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    Lbl1.Text = "Dagboek-Rek.nr."
                    If BHP(10) = "0" Then BHP(10) = "1100"
                    txt1.Text = BHP(10)
                Case "FIS2000"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    Lbl1.Text = "Tegenrekening "
                    If BHP(10) = "0" Then BHP(10) = "9409"
                    txt1.Text = BHP(10)
                Case "INTERCHAIN"
                    txt1.Text = "Geen nadere instelling"
                    txt1.Visible = True
                Case "FIDURA"
                    txt1.Text = "Geen nadere instelling"
                    txt1.Visible = True
                Case "MULTIVERS"
                    txt1.Text = "Geen nadere instelling"
                    txt1.Visible = True
                Case "EXACT"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    ChkBoekStNr.Visible = True
                    Lbl1.Text = "Dagboekcode (max 2 pos)"
                    txt1.Text = BHP(10)
                    If Val(BHP(12)) = 0 Then ChkBoekStNr.Checked = True Else ChkBoekStNr.Checked = False
                Case "EXACT-GLOBE"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    ChkBoekStNr.Visible = True
                    Lbl1.Text = "Dagboekcode (max 2 pos)"
                    txt1.Text = BHP(10)
                    If Val(BHP(12)) = 0 Then ChkBoekStNr.Checked = True Else ChkBoekStNr.Checked = False
                Case "EXACT-ONLINE"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    ChkBoekStNr.Visible = True
                    ChkExtraExact.Visible = True
                    Lbl1.Text = "Dagboekcode (max 2 pos)"
                    ' Unlike the other cases, this one treats an empty value as unset and fills in
                    ' "90", while a stored "0" is kept.
                    If BHP(10) = "" Then BHP(10) = "90"
                    txt1.Text = BHP(10)
                    If Val(BHP(12)) = 0 Then ChkBoekStNr.Checked = True Else ChkBoekStNr.Checked = False
                    ' The extra check box is shown only for this package and is checked when
                    ' Val(BHP(13)) is 1.
                    If Val(BHP(13)) = 1 Then ChkExtraExact.Checked = True Else ChkExtraExact.Checked = False
                Case "GROTE BEER"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    Lbl1.Text = "Dagboekcode (max 2 pos)"
                    txt1.Text = BHP(10)
                Case "KING"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    Lbl1.Text = "Dagboekcode (bijv. LOON) "
                    txt1.Text = BHP(10)
                Case "INFORMER"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    If BHP(10) = "0" Then BHP(10) = "40"
                    Lbl1.Text = "Dagboeknummer "
                    txt1.Text = BHP(10)
                Case "PASTEL PARTNER"
                    Lbl2.Visible = True
                    txt2.Visible = True
                    Lbl2.Text = "Tussenrekening Salaris"
                    ' The default here applies to txt2 only; txt1 stays hidden.
                    If BHP(11) = "0" Then BHP(11) = "0000000"
                    txt2.Text = BHP(11)
                Case "MINOX"
                    txt1.Text = "Geen nadere instelling"
                    txt1.Visible = True
                Case "KLUWER"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    Lbl1.Text = "Dagboekcode (max 2 pos) "
                    txt1.Text = BHP(10)
                Case "KLEISTEEN"
                    txt1.Text = "Geen nadere instelling"
                    txt1.Visible = True
                Case "UNIT4"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    Lbl1.Text = "Dagboeknr (2 pos: 1-99)"
                    If BHP(10) = "0" Then BHP(10) = "01"
                    txt1.Text = BHP(10)
                Case "UNIT4 MULTIVERS"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    Lbl1.Text = "Dagboekcode (M)"
                    If BHP(10) = "0" Then BHP(10) = "M"
                    txt1.Text = BHP(10)
                Case "UNIT4-2013"
                    Lbl1.Visible = True
                    Lbl2.Visible = True
                    txt1.Visible = True
                    txt2.Visible = True
                    Lbl2.Text = "Tussenrekening Salaris"
                    If BHP(11) = "0" Then BHP(11) = "0"
                    txt1.Text = BHP(10)
                    txt2.Text = BHP(11)
                    LstDD.Visible = True
                    LblDD.Visible = True
                    Lbl1.Text = "Dagboekcode (AAA)"
                    If BHP(10) = "0" Then BHP(10) = "AAA"
                    txt1.Text = BHP(10)
                    ' FrmFormaat is made visible only for this package.
                    FrmFormaat.Visible = True
                Case "TWINFIELD"
                    lblKpPosities.Visible = True
                    GKpPosities.Visible = True
                    FrmScheidingsteken.Visible = True
                    ' Any nonzero value selects the second separator option. For example, "2"
                    ' checks Optscheidingsteken1, which the general mapping above would leave
                    ' unchecked.
                    If Val(BHP(9)) = 0 Then
                        OptScheidingsteken0.Checked = True
                    Else
                        Optscheidingsteken1.Checked = True
                    End If
                Case "ADFAS"
                    Lbl1.Visible = True
                    txt1.Visible = True
                    Lbl1.Text = "Dagboeknr (2 pos: 1-99)"
                    If BHP(10) = "0" Then BHP(10) = "01"
                    txt1.Text = BHP(10)
            End Select
            ' Runs for every package, so the positions box always shows BHP(15), including "9"
            ' when suppression was saved.
            GKpPosities.Text = BHP(15)
        Catch ex As Exception
            ErModule = "WG(dn) - FrmExport - FrmLoad"
            ErPres()
        End Try

    End Sub

    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Try
            ' Oude is set and SchrijfAfd runs before Close, and Close then raises FormClosing,
            ' which copies the controls into BHP.
            Oude = "VanExport"
            ModWg.SchrijfAfd()
            Close()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmExport - CmdTerug"
            ErPres()
        End Try

    End Sub

    Private Sub txt1_Enter(sender As Object, e As EventArgs) Handles txt1.Enter
        Try
            ' BeginInvoke defers SelectAll until the Enter event has finished, so the whole text
            ' is still selected when focus arrives by a mouse click. A direct call would be undone
            ' by the click's caret placement.
            BeginInvoke(Sub()
                            txt1.SelectAll()
                        End Sub)
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub txt1_TextChanged(sender As Object, e As EventArgs) Handles txt1.TextChanged

    End Sub

    ''' <summary>
    ''' Selects all of txt2 on entry in the same deferred way as txt1.
    ''' </summary>
    Private Sub txt2_Enter(sender As Object, e As EventArgs) Handles txt2.Enter
        Try
            BeginInvoke(Sub()
                            txt2.SelectAll()
                        End Sub)
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
End Class
