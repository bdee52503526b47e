' Prepares the frmAdvanced form when it opens and checks and saves its input when it closes. On
' load it reads WG at positions derived from InhNr with a stride of 30 (50 + InhNr * 30 and up),
' fills the lists and captions, and shows, hides or disables panels based on those values,
' SectorID, PFZW and lvp6. The WAO helpers use two of those positions to decide whether
' gbWaoLaagHoog replaces FraProcent, and they preselect a radio from _employer, so _employer must
' be loaded before InitWaoLaagHoog runs. On closing, a failed check cancels the close; otherwise
' Vastleggen is called.
Imports LogiSalCustomControls
Imports SelnoDor
Imports LogiSal.Data
Imports SelnoDor.Services
Imports System.Windows.Forms

Partial Public Class frmAdvanced
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True when either WAO radio is selected; FormClosing uses it to detect that no rate was
    ''' chosen.
    ''' </summary>
    Private Function IsWaoTariefChecked() As Boolean
        Return rbWaoLaag.Checked OrElse rbWaoHoog.Checked
    End Function

    Private Sub InitWaoLaagHoog()
        ' Worked example: InhNr = 1 gives 80, so the flags come from WG(81) and WG(82).
        Dim berekeningGrondslagNetPos = 50 + (InhNr * 30)
        Dim berekeningsMethodePos = berekeningGrondslagNetPos + 1
        Dim smallNumberMethodsPos = berekeningGrondslagNetPos + 2

        ' Trim and ToLower make " J " count the same as "j".
        Dim isWaoBerekeningsGrondslag = SelnoDor.GeneralFunctions.WG(berekeningsMethodePos).Trim.ToLower = "j"
        Dim inhoudingWaoBasis = SelnoDor.GeneralFunctions.WG(smallNumberMethodsPos)
        Dim isWaoBasisBerekeningsmethode = inhoudingWaoBasis = "WNSWAOBASIS*"
        ' Both conditions must hold; the result decides panel visibility and is checked again in
        ' FormClosing.
        _isWaoBasisScreen = isWaoBerekeningsGrondslag AndAlso isWaoBasisBerekeningsmethode

        WaoBasisHideShow()

        ' The radios are only preset when the WAO basis group is shown.
        If _isWaoBasisScreen Then
            SetWaoHoogLaagRadios()
        End If
    End Sub

    Private Sub SetWaoHoogLaagRadios()
        ' Needs _employer, which frmAdvanced_Load sets before calling InitWaoLaagHoog.
        Dim aofHoogLaag = _employer.Aof.HoogLaagTarief

        ' Any value other than "Laag" or "Hoog" leaves both radios unchecked, which triggers the
        ' prompt on closing.
        rbWaoLaag.Checked = aofHoogLaag = "Laag"
        rbWaoHoog.Checked = aofHoogLaag = "Hoog"

        ' The captions embed the values from AP(41) and AP(42), e.g. "Laag (x %)".
        Dim proc1 = AP(41)
        rbWaoLaag.Text = $"Laag ({proc1} %)"

        Dim proc2 = AP(42)
        rbWaoHoog.Text = $"Hoog ({proc2} %)"
    End Sub

    Private Sub WaoBasisHideShow()
        ' Exactly one of FraProcent and gbWaoLaagHoog is visible at a time.
        FraProcent.Visible = Not _isWaoBasisScreen

        gbWaoLaagHoog.Visible = _isWaoBasisScreen
    End Sub

    Private Function GetSelectedWaoLaagHoog() As String
        ' "Laag" wins if both were somehow checked, and "Niet ingesteld" is returned when neither
        ' is.
        If rbWaoLaag.Checked Then Return "Laag"
        If rbWaoHoog.Checked Then Return "Hoog"
        Return "Niet ingesteld"
    End Function

    Private Sub frmAdvanced_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Fase is updated before each stage, so its value in the Catch block shows how far
            ' loading got.
            Fase = 1

            _employer = _employerService.GetEmployerFromArray(WG, WgNr)
            ' Stays True for the whole load and is reset in Finally, even when an exception
            ' occurs.
            isFormLoading = True
            ' Must follow the _employer assignment above, because SetWaoHoogLaagRadios reads
            ' _employer.
            InitWaoLaagHoog()

            ErBnaam = ""
            Dim j As Integer = 0

            Fase = 333
            Dim h As Integer = 0
            ' Linear search of LvpZien column 0 for the value at WG(73 + InhNr * 30). If nothing
            ' matches, h passes LvpLaatste and OnthouKoppel becomes 0.
            Do
                If h = LvpLaatste + 1 Then Exit Do
                h = h + 1
                If Val(WG(72 + 1 + InhNr * 30)) = Val(LvpZien(h, 0)) Then Exit Do
            Loop
            If h > LvpLaatste Then
                OnthouKoppel = 0
            Else
                OnthouKoppel = h
            End If
            Fase = 1
            ' WG(52 + InhNr * 30) equal to "SPAWW" shows only lblGrSpaww and hides FraVol and
            ' FraEM.
            If WG(51 + 1 + InhNr * 30) = "SPAWW" Then
                Fase = 162
                lblGrSpaww.Visible = True
                FraVol.Visible = False
                FraEM.Visible = False
            Else
                Fase = 163
                lblGrSpaww.Visible = False
                FraVol.Visible = True
                FraEM.Visible = True
            End If
            Fase = 2
            LstGrtWg.Items.Clear()
            LstGrtNetto.Items.Clear()
            LstGrtBalans.Items.Clear()

            LstGrtWg.Items.Add("Niets gekozen")
            LstGrtNetto.Items.Add("Niets gekozen")
            LstGrtBalans.Items.Add("Niets gekozen")

            ' Each list gets 100 items, so item index j matches grt(j) and index 0 means nothing
            ' chosen. Str(j) adds a leading space for positive numbers, e.g. " 5 = ...".
            j = 1
            Do
                LstGrtWg.Items.Add(Str(j) & " = " & grt(j))
                LstGrtNetto.Items.Add(Str(j) & " = " & grt(j))
                LstGrtBalans.Items.Add(Str(j) & " = " & grt(j))

                j = j + 1
                If j > 99 Then Exit Do
            Loop

            Fase = 4
            lstGrondslag.Items.Clear()
            lstGrondslag.Items.Add("NIETS GEKOZEN")

            ' Index 0 is "NIETS GEKOZEN" and indexes 1 to 10 are Grondslagen(1) to
            ' Grondslagen(10).
            j = 1
            Do
                lstGrondslag.Items.Add(Grondslagen(j))
                j = j + 1
                If j > 10 Then Exit Do
            Loop

            Fase = 5
            If SectorID = "013" Then
                lblVitaliteit.Visible = True
                GVitaliteit.Visible = True
            Else
                lblVitaliteit.Visible = False
                GVitaliteit.Visible = False
            End If

            Fase = 51

            Fase = 6
            LstLVP.Items.Clear()
            LstLVP.Items.Add("0 = Geen koppeling")

            ' Item j holds LvpZien(j, 1), the same row index the search above stores in
            ' OnthouKoppel.
            For j = 1 To LvpLaatste
                LstLVP.Items.Add(LvpZien(j, 1))
            Next j

            Fase = 8
            ChN0.Text = Grondslagen(1)
            ChN1.Text = Grondslagen(2)
            ChN2.Text = Grondslagen(3)
            ChN3.Text = Grondslagen(4)
            ChN4.Text = Grondslagen(5)
            ChN5.Text = Grondslagen(6)
            ChN6.Text = Grondslagen(7)
            ChN7.Text = Grondslagen(8)
            ChN8.Text = Grondslagen(9)
            ChN9.Text = Grondslagen(10)

            ChG0.Text = Grondslagen(1)
            ChG1.Text = Grondslagen(2)
            ChG2.Text = Grondslagen(3)
            ChG3.Text = Grondslagen(4)
            ChG4.Text = Grondslagen(5)
            ChG5.Text = Grondslagen(6)
            ChG6.Text = Grondslagen(7)
            ChG7.Text = Grondslagen(8)
            ChG8.Text = Grondslagen(9)
            ChG9.Text = Grondslagen(10)

            Fase = 12
            Me.Text = "Geavanceerde instellingen inhoudingen DN " + BoekJaar
            Fase = 14

            LblUitzCN.Visible = False
            GUitzCN.Visible = False
            ' The two Uitz controls are shown only when the value at WG(73 + InhNr * 30) is 130 or
            ' 141.
            If Val(WG(73 + InhNr * 30)) = 130 Or Val(WG(73 + InhNr * 30)) = 141 Then
                LblUitzCN.Visible = True
                GUitzCN.Visible = True
            End If
            Fase = 16

            VulDezeInh()
            Fase = 17

            ' Only InhNr 0 may edit GVolOpslag; for any other InhNr it is disabled and shows
            ' WG(74), the index 74 + InhNr * 30 gives for InhNr 0.
            If InhNr = 0 Then
                GVolOpslag.Enabled = True
            Else
                GVolOpslag.Enabled = False
                GVolOpslag.Text = WG(74)
            End If
            Fase = 18

            Dim l As Integer = ConvertToInt32(WG(73 + InhNr * 30))

            Dim lvp06 As Boolean = False
            ' lvp06 is True only when lvp6(l, 13) has more than 4 characters and its fourth
            ' character is not "N"; shorter text always gives False.
            If lvp6(l, 13).Length > 4 Then
                If lvp6(l, 13).Substring(3, 1) = "N" Then
                    lvp06 = False
                Else
                    lvp06 = True
                End If
            Else
                lvp06 = False
            End If

            ' When InhNr is 20 or higher and lvp06 is False, this block leaves the calculation
            ' method controls as they are.
            If Not lvp06 Then
                If InhNr < 20 Then
                    ' The three padding spaces make short values compare safely against "WNS".
                    If Strings.Left(WG(51 + 1 + InhNr * 30) & "   ", 3) = "WNS" Then
                        FraRM.Visible = False
                        OptRekenMethode0.Visible = False
                        OptRekenMethodeM.Visible = False
                        OptRekenMethode1.Visible = False

                        FrGrWN.Visible = False
                        FrmGrWg.Visible = False
                    Else

                        If Val(WG(73 + InhNr * 30)) = 213 Then
                            FraRM.Visible = True
                            FrGrWN.Visible = True
                            FrmGrWg.Visible = True
                            OptRekenMethode0.Visible = True
                            OptRekenMethode1.Visible = True
                            OptRekenMethodeM.Visible = True

                        Else
                            ' For sectors 035 and 054 or when PFZW is set, OptRekenMethode1 is
                            ' forced on and all three options are disabled.
                            If SectorID = "035" Or SectorID = "054" Or PFZW Then
                                FraRM.Visible = True
                                OptRekenMethodeM.Enabled = False
                                OptRekenMethode0.Enabled = False
                                OptRekenMethode1.Enabled = False
                                FrGrWN.Visible = False
                                FrmGrWg.Visible = False
                                OptRekenMethode1.Checked = True
                            Else
                                FraRM.Visible = True
                                FrGrWN.Visible = True
                                FrmGrWg.Visible = True
                                OptRekenMethode0.Visible = True
                                OptRekenMethode1.Visible = True
                                OptRekenMethodeM.Visible = True
                            End If
                        End If
                    End If
                End If
            Else
                ' When lvp06 is True, FraRM is shown but none of its options can be changed.
                FraRM.Visible = True
                OptRekenMethode0.Enabled = False
                OptRekenMethode1.Enabled = False
                OptRekenMethodeM.Enabled = False
            End If
            Fase = 19

            ' Any lvp6 text longer than 4 characters disables chkVol, whatever its fourth
            ' character is.
            If lvp6(l, 13).Length > 4 Then
                chkVol.Enabled = False
            End If

            Fase = 30
            ' Opens the tab at index 7 once, then resets InhNrSectPr so later loads do not jump
            ' there again.
            If InhNrSectPr > 0 Then
                SStab1.SelectTab(7)
                InhNrSectPr = 0
            End If
            Fase = 41

            VulKopTabProcent()
            Fase = 51

            'Ticket 24707 Maxima bij FZ niet laten selecteren voor uitzendbureaus

            Dim topHu0117 As Boolean = False
            ' InStr returns 0 when the code is absent, so either code anywhere in WG(52 + InhNr *
            ' 30) disables both frames.
            If InStr(WG(51 + 1 + InhNr * 30), "U0117-1144") > 0 Then
                topHu0117 = True
            End If
            If InStr(WG(51 + 1 + InhNr * 30), "U0117-1094") > 0 Then
                topHu0117 = True
            End If

            If topHu0117 Then
                Me.FraMaxloon.Enabled = False
                Me.FrmFranSys.Enabled = False

            Else
                Me.FraMaxloon.Enabled = True
                Me.FrmFranSys.Enabled = True

            End If

        Catch Ex As Exception
            ErModule = "WgMut - frmAdvanced - FormLoad"
            ErPres()
        Finally
            isFormLoading = False
        End Try
    End Sub

    Private Sub frmAdvanced_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The question is only asked when the form is active, shows the WAO basis group and has no
        ' rate selected. Answering Yes cancels the close and skips saving; any other answer lets
        ' closing continue.
        If ChkAktief.Checked AndAlso _isWaoBasisScreen AndAlso Not IsWaoTariefChecked() Then

            If Methods.AskSetAofTariefNow() = DialogResult.Yes Then
                e.Cancel = True
                Exit Sub
            End If

        End If

        Try
            Fase = 0
            ErBnaam = ""

            '14-05-2009
            If MebPrDd3.Text = "00/00" Then
                ' A cleared third date ("00/00") resets WG(77 + InhNr * 30) to the fixed default
                ' text.
                WG(77 + InhNr * 30) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
            End If

            ' For values starting with "WNS", an active form needs a selection in LstWnsSrt,
            ' otherwise the close is cancelled.
            If Strings.Left(WG(51 + 1 + InhNr * 30) & "   ", 3) = "WNS" And LstWnsSrt.SelectedIndex = -1 And ChkAktief.Checked Then
                Oude = "U dient op tab Behoort Tot een soort Werknemersverzekering te kiezen."
                Oude = Oude + Chr(13)
                Oude = Oude + "Als dit geen werknemersverzekering is dan dient u deze inhouding te de-aktiveren en bijvoorbeeld op de tab Pensioenachtigen te maken."
                MessageBox.Show(Oude, "Werknemersverzekering", MessageBoxButtons.OK)
                MagUnload = False
                e.Cancel = True
            Else
                MagUnload = True
            End If

            ' The later steps run only if no earlier check cancelled the close, so a cancelled
            ' close never reaches Vastleggen.
            If Not e.Cancel Then
                MagUnload = True
                If MebPrDD2.Text = "00/00" Then
                    WG(76 + InhNr * 30) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                Else
                    ' The day/month text gets BoekJaar appended before validation. When the date
                    ' is valid, empty or zero percentage fields are normalized to "0.0000".
                    If SelnoDor.GeneralFunctions.IsDatum(MebPrDD2.Text & "/" & BoekJaar) Then
                        If Val(GPrWg2.Text) = 0 Then GPrWg2.Text = "0.0000"
                        If Val(GPrEmp2.Text) = 0 Then GPrEmp2.Text = "0.0000"
                    End If
                End If
            End If

            If Not e.Cancel Then
                MagUnload = True
                ' Valid only when both year fields have 4 characters or both are empty; "1960"
                ' with an empty second field fails.
                If Not (Len(GGebJVan.Text) = 4 And Len(GGebJtm.Text) = 4) AndAlso Not (Len(GGebJVan.Text) = 0 And Len(GGebJtm.Text) = 0) Then
                    Oude = "Op de tab Leeftijd is selectie op geboortejaar niet goed ingevuld."
                    Oude = Oude + Chr(13)
                    Oude = Oude + "Zowel Jaar van als Jaar t/m dient ingevuld te zijn met een jaartal van 4 cijfers."
                    Oude = Oude + Chr(13)
                    Oude = Oude + "Of beide velden moeten leeg zijn."

                    MessKop = "LogiSal geboortejaar"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Oude = ""
                    MagUnload = False
                    e.Cancel = True
                End If
            End If
            ' Saving happens only after every check has passed.
            If MagUnload Then Vastleggen()

        Catch Ex As Exception
            ErModule = "WgMut - frmAdvanced - Formclosing"
            ErPres()
        End Try
    End Sub

    Private Sub frmAdvanced_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter moves focus to the next control, and suppressing the key stops the control
            ' from also handling it.
            If e.KeyCode = Keys.Enter Then 'Keys.Return is keys.enter
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/werkgever")
                e.SuppressKeyPress = True
            End If

        Catch Ex As Exception
            ErModule = "WgMut - FormKeyDown"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

End Class
